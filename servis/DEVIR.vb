' Copies a closing-period carry-over from the database named by ESKI.Text into the one named by
' YENI.Text, and reports progress in YAP and failures in BILGI. BASLA_Click confirms the date,
' then runs DevirIsleminiBaslat. That step empties demo data, copies open cheques and notes per
' cash box, and copies the DEVIR_ documents. It then posts card balances, refreshes sequences and
' builds stock count slips, before the click handler re-indexes through ISLEMLER. The steps share
' _dbl, whose HataDurumu string is reset before and checked after each bulk write, and they share
' the date in TRH, which feeds every document number and query.
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Math
Public Class DEVIR
    ''' <summary>
    ''' Shared data access object for both databases; its HataDurumu value carries the outcome of
    ''' the last write, with "E" read as failure throughout.
    ''' </summary>
    ReadOnly _dbl As New DataLayer
    ''' <summary>
    ''' Handed to ISLEMLER as its ValueTable when the form loads.
    ''' </summary>
    Public HasTable As New Hashtable
    ''' <summary>
    ''' Declared WithEvents so that I_Mesaj can forward its Mesaj events into BILGI.
    ''' </summary>
    WithEvents I As New ISLEMLER
    Private Sub BASLA_Click(sender As Object, e As EventArgs) Handles BASLA.Click
        ' The time part is dropped here, so the confirmation text, every "DEVIR-" document number
        ' and every TARIH parameter all use a midnight date.
        TRH.EditValue = CDate(TRH.EditValue).Date
        If MsgBox(CDate(TRH.EditValue).ToShortDateString() & " tarihinde devir işlemini  onaylıyor musunuz ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DevirIsleminiBaslat()
            ' Runs after the transfer. It sets POS_SON_ALINAN.ID in the new database to the
            ' highest ID in SEQUNCES_DEGISIKLIK, and then indexing runs against the same
            ' connection.
            _dbl.SaveRow("UPDATE POS_SON_ALINAN SET ID =(SELECT MAX(ID) FROM SEQUNCES_DEGISIKLIK)", YENI.Text)
            I.Data = YENI.Text
            I.Indexle(Nothing)
        End If

    End Sub
    ''' <summary>
    ''' The order of the steps matters. Cheques and notes are copied before the document loop, which
    ''' deletes rows with the same IDs before inserting them again. Card balances come after both,
    ''' because they subtract the cheque and note detail totals already in the new database.
    ''' Sequences are refreshed only after all inserts are done.
    ''' </summary>
    Private Sub DevirIsleminiBaslat()
        BILGI.Items.Clear()
        YAP.Items.Clear()
        YAP.Items.Add("---Demo data boşaltılıyor")
        ' The whole run is synchronous on the UI thread, so DoEvents is called after each status
        ' line to let the lists repaint.
        Application.DoEvents()
        ' The same barcode procedure runs on both databases before any rows are moved.
        _dbl.SaveRow("EXEC DEVIR_BARKOD_DUZELT", ESKI.Text)
        _dbl.SaveRow("EXEC DEVIR_BARKOD_DUZELT", YENI.Text)

        ' Nothing below runs if the new database could not be emptied, because later inserts keep
        ' their source IDs.
        If Not DemoDatayiBosalt() Then
            MsgBox("Demo data boşaltılamadı ...")
            Exit Sub
        End If

        ' Both default card IDs are read once from the new database; the balance step uses them as
        ' the default customer parameter and as the counter card.
        Dim VarCari As Long = _dbl.GetLong("Select VARSAYILANCARI FROM dbo.FIRMASABITLERI", YENI.Text)
        Dim VarMasrafKart As Long = _dbl.GetLong("Select DEVIR_MASRAF_KARTI FROM dbo.FIRMASABITLERI", YENI.Text)

        YAP.Items.Add("+++Demo data boşaltıldı")
        Application.DoEvents()

        Dim DtKasa As DataTable = _dbl.GetDataTable("SELECT ID,AD FROM KASA_AD", ESKI.Text)

        If CEKLERI_AL.EditValue Then

            YAP.Items.Add("---Açık çekler alınıyor")

            ' For each cash box in the old database, cheques of the listed type codes are bulk
            ' copied with their original IDs. A FINANS header for that box is then created in the
            ' new database, and its ID is passed to DEVIR_FINANS_DETAY_CEK to fetch the matching
            ' detail rows.
            For Each R As DataRow In DtKasa.Rows
                YAP.Items.Add("---Kasa : " & R.Item("AD"))
                Application.DoEvents()
                Dim dt As DataTable = _dbl.GetDataTable("SELECT ID,MUSTERI_EVRAGI,BANKA,SUBE,HESAPNO,SAHIBI,CIRO,CEK_NO,KESIDE_YERI,TARIH,DOVIZ_AD,TUTAR,FINANS_CEK_TURU,KASA_AD,CARI_ID,CEK_TANITIM_NO,VERGI_NUMARASI,MOBIL_MI
                                  FROM FINANS_CEK  WHERE KASA_AD =" & R.Item("ID").ToString & " AND FINANS_CEK_TURU IN(17,21,22,23,24,27,28,29)", ESKI.Text)

                If dt.Rows.Count > 0 Then
                    ' HataDurumu is shared state, so it is cleared before each bulk insert to make
                    ' the following "E" test reflect only that insert.
                    _dbl.HataDurumu = ""
                    _dbl.BulkInsertDataTable("FINANS_CEK", dt, YENI.Text)
                    If _dbl.HataDurumu = "E" Then
                        BILGI.Items.Add("Açık Çekler ALINAMADI")
                    Else
                        YAP.Items.Add("---Açık Çek detayları alınıyor")
                        Dim FinansID As Long = FinansaEkleIdyiVer(R.Item("ID"))
                        ' A zero ID means the header save reported "E"; in that case the detail
                        ' rows are not fetched.
                        If FinansID > 0 Then
                            dt = _dbl.GetDataTable("EXEC DEVIR_FINANS_DETAY_CEK @FINANS=" & FinansID & ",@KASA=" & R.Item("ID").ToString, ESKI.Text)
                            If dt.Rows.Count > 0 Then
                                _dbl.HataDurumu = ""
                                _dbl.BulkInsertDataTable("FINANS_DETAY", dt, YENI.Text)
                                If _dbl.HataDurumu = "E" Then
                                    BILGI.Items.Add("Açık Çek detayları ALINAMADI")
                                End If
                            End If
                        Else
                            BILGI.Items.Add("Açık Çek detayları ALINAMADI FINANSID=0")
                        End If
                    End If
                End If
                ' Cleared at the end of each cash box so that an error cannot carry into the next
                ' box.
                _dbl.HataDurumu = ""
            Next R

            YAP.Items.Add("+++Açık çekler alındı")
            Application.DoEvents()
        End If

        If SENETLERI_AL.EditValue Then

            YAP.Items.Add("---Açık senetler alınıyor")

            ' Mirrors the cheque loop for notes: same per-box copy, header creation and detail
            ' procedure, with their own type codes and DEVIR_FINANS_DETAY_SENET.
            For Each R As DataRow In DtKasa.Rows
                YAP.Items.Add("---Kasa : " & R.Item("AD"))
                Application.DoEvents()

                Dim dt As DataTable = _dbl.GetDataTable("SELECT ID,MUSTERI_EVRAGI,SAHIBI,ADRES,CIRO,TC,TARIH,DOVIZ_AD,TUTAR,FINANS_SENET_TURU,KASA_AD,CARI_ID,SENET_TANITIM_NO,MOBIL_MI
                                       FROM FINANS_SENET WHERE KASA_AD =" & R.Item("ID").ToString & " AND  FINANS_SENET_TURU IN(31,35,36,37,38,41,42,43)", ESKI.Text)

                If dt.Rows.Count > 0 Then
                    _dbl.HataDurumu = ""
                    _dbl.BulkInsertDataTable("FINANS_SENET", dt, YENI.Text)
                    If _dbl.HataDurumu = "E" Then
                        BILGI.Items.Add("Senetler ALINAMADI")
                    Else

                        YAP.Items.Add("---Açık senet detayları alınıyor")
                        Application.DoEvents()
                        Dim FinansID As Long = FinansaEkleIdyiVer(R.Item("ID"))

                        If FinansID > 0 Then

                            dt = _dbl.GetDataTable("EXEC DEVIR_FINANS_DETAY_SENET @FINANS=" & FinansID & ",@KASA=" & R.Item("ID").ToString, ESKI.Text)
                            If dt.Rows.Count > 0 Then
                                _dbl.HataDurumu = ""
                                _dbl.BulkInsertDataTable("FINANS_DETAY", dt, YENI.Text)
                                If _dbl.HataDurumu = "E" Then
                                    BILGI.Items.Add("Açık senet detayları ALINAMADI")
                                End If

                            End If
                        Else
                            BILGI.Items.Add("Açık senet detayları ALINAMADI FINANSID=0")
                        End If
                    End If
                End If
                _dbl.HataDurumu = ""
            Next R
            _dbl.HataDurumu = ""

            YAP.Items.Add("+++Açık senetler alındı")
            Application.DoEvents()
        End If

        ' Each entry names a procedure run on the old database; stripping "DEVIR_" gives the
        ' target table in the new one, e.g. "DEVIR_FIS_DETAY" becomes FIS_DETAY.
        Dim Belgeler As New ArrayList From {"DEVIR_FIS", "DEVIR_FIS_DETAY", "DEVIR_FIS_DETAY_BELGE_DETAY", "DEVIR_FIS_DETAY_LOKASYON", "DEVIR_FIS_DETAY_SEVKIYATLAR",
                "DEVIR_FIS_DOKUMANLAR", "DEVIR_FIS_MASRAF", "DEVIR_FIS_POS", "DEVIR_FIS_POS_IPTAL", "DEVIR_FIS_POS_IPTAL_DETAY",
                "DEVIR_FIS_POS_YETKILI_ISLEMLERI", "DEVIR_FIS_RECETE", "DEVIR_FIS_ALTBELGELER", "DEVIR_FINANS", "DEVIR_FINANS_DETAY",
                "DEVIR_FINANS_DOKUMANLAR", "DEVIR_FINANS_TAKSIT", "DEVIR_SIPARIS", "DEVIR_SIPARIS_DETAY", "DEVIR_SIPARIS_DOKUMANLAR",
                "DEVIR_FINANS_CEK", "DEVIR_FINANS_SENET", "DEVIR_SENET_PARCALI_TAHSILATLAR", "DEVIR_TAKSIT", "DEVIR_ONAYLANAN_LOKASYON_FISLERI",
                "DEVIR_CARI_ANLASMA", "DEVIR_CARI_ANLASMA_DETAY", "DEVIR_LOKASYONTALEP", "DEVIR_LOKASYONTALEP_DETAY", "DEVIR_RECETE",
                "DEVIR_RECETE_DETAY", "DEVIR_RECETE_URETIM_SUREC", "DEVIR_RECETE_URETIM_SUREC_DETAY", "DEVIR_POS_HEDIYE_CEKI",
                "DEVIR_CARI_PROTOKOL", "DEVIR_CARI_PROTOKOL_EK", "DEVIR_BANKA_KREDI", "DEVIR_BANKA_KREDI_TAKSIT", "DEVIR_E_FATURA", "DEVIR_SERI_NO",
                "DEVIR_PARTI_NOLAR", "DEVIR_STOK_INSERT",
                "DEVIR_HATIRLATICI", "DEVIR_HATIRLATICI_PAYLASILAN", "DEVIR_HATIRLATICI_KIMLER_GORDU",
                "DEVIR_POS_PROMASYON", "DEVIR_POS_PROMASYON_LOKASYON", "DEVIR_POS_PROMASYON_TOPLAM", "DEVIR_POS_PROMASYON_TOPLAM_LOKASYON"}

        YAP.Items.Add("---Belgeler alınıyor")
        Application.DoEvents()

        ' The one TARIH parameter is passed to every procedure in the list.
        Dim hs As New Hashtable From {{"TARIH", TRH.EditValue}}

        For ix As Integer = 0 To Belgeler.Count - 1
            Dim T As String = Belgeler(ix).ToString
            Dim TD As String = Belgeler(ix).ToString.Replace("DEVIR_", "")

            YAP.Items.Add("......" & TD & " alınıyor")
            Application.DoEvents()
            Using Dt As DataTable = _dbl.GetDataTable(T, hs, ESKI.Text)

                ' ID=-1 is used only to read the target table's column set. The loop below drops
                ' any source column that the target lacks, so the bulk insert sees matching
                ' columns.
                Dim Dtyeni As DataTable = _dbl.GetDataTable("SELECT * FROM " & TD & " WHERE ID=-1", YENI.Text)
                ' Walks backwards so that RemoveAt does not shift the indexes still to be visited.
                For i2 As Integer = Dt.Columns.Count - 1 To 0 Step -1
                    Dim S As String = Dt.Columns(i2).ColumnName
                    If Not Dtyeni.Columns.Contains(S) Then Dt.Columns.RemoveAt(i2)
                Next

                If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                    ' These three tables already received rows in the cheque and note steps, so
                    ' rows with the incoming IDs are deleted first in batches of 100; 250 rows
                    ' give deletes of 100, 100 and 50.
                    If TD = "FINANS_DETAY" Or TD = "FINANS_CEK" Or TD = "FINANS_SENET" Then
                        Dim CLS As New ArrayList
                        For Each R As DataRow In Dt.Rows
                            CLS.Add(R("ID"))
                            If CLS.Count >= 100 Then
                                Dim Sql As String = "DELETE FROM " & TD & " WHERE ID IN(" & String.Join(",", CLS.ToArray) & ")"
                                _dbl.SaveRow(Sql, YENI.Text)
                                CLS.Clear()
                            End If
                        Next R
                        ' Deletes the last partial batch; it is skipped when the row count is an
                        ' exact multiple of 100.
                        If CLS.Count > 0 Then
                            Dim Sql1 As String = "DELETE FROM " & TD & " WHERE ID IN(" & String.Join(",", CLS.ToArray) & ")"
                            _dbl.SaveRow(Sql1, YENI.Text)
                        End If
                    ElseIf TD = "SERI_NO" Then
                        ' The foreign key on SERI_NO is dropped before its rows are inserted.
                        _dbl.SaveRow("ALTER TABLE SERI_NO DROP CONSTRAINT FK_SERI_NO_FIS", YENI.Text)
                    End If
                    ' A False return is listed in BILGI and the loop moves on to the next table;
                    ' earlier tables are not rolled back.
                    If Not _dbl.BulkInsertDataTable(TD, Dt, YENI.Text) Then
                        BILGI.Items.Add("......" & TD & " ALINAMADI")
                    Else
                        YAP.Items.Add("......" & TD & " alındı")
                    End If
                End If
                Application.DoEvents()
                _dbl.HataDurumu = ""
                Dtyeni.Dispose()
            End Using
        Next ix
        YAP.Items.Add("+++Belgeler alındı")
        Application.DoEvents()

        If CARI_BAKIYE_AL.EditValue Then
            YAP.Items.Add("---KART bakiyeler alınıyor")
            Application.DoEvents()

            ' The old database's balance list is filtered by the default customer card read
            ' earlier.
            Dim hsCari As New Hashtable From {{"VARSAYILAN_CARI", VarCari}}
            Dim DT As DataTable = _dbl.GetDataTable("DEVIR_KART_BAKIYE_LISTE_TUMU", hsCari, "ESKI")
            If Not IsNothing(DT) AndAlso DT.Rows.Count > 0 Then
                ' Builds one FINANS header (p) followed by one FINANS_DETAY entry per non-zero
                ' balance, all saved together in a single Save call.
                Dim p As New Hashtable
                Dim CLS As New ArrayList
                p.Add("ID", 0)
                p.Add("PROJE", PROJE.EditValue)
                p.Add("LOKASYON", LOKASYON.EditValue)
                p.Add("KASA_AD", "")
                p.Add("BELGENO", "DEVIR-" & TRH.EditValue)
                p.Add("TARIH", TRH.EditValue)
                p.Add("ISLEM_TARIHI", TRH.EditValue)
                p.Add("FIS", 0)
                p.Add("BAGLI_FINANS", 0)
                p.Add("MOBIL_MI", 0)
                p.Add("IS", "S")
                p.Add("TABLO", "FINANS")
                CLS.Add(p)
                For ix As Integer = 0 To DT.Rows.Count - 1
                    Dim DOVIZ_AD As Long = DT.Rows(ix).Item("DOVIZ_AD")
                    Dim BAKIYE As Decimal = DT.Rows(ix).Item("BAKIYE")
                    'TUTAK YAZILANDA VARSA
                    'TUTAR IFADE ETSE BILE O TUR BAKYEKILERIN SAYIMINI INDIRIYORUM
                    If CEKLERI_AL.EditValue OrElse SENETLERI_AL.EditValue Then
                        Dim DEVIRCEKSENET As Decimal = _dbl.GetDecimal("SELECT SUM(FINANS_DETAY_W.BORC)-SUM(FINANS_DETAY_W.ALACAK) AS BAKIYE FROM FINANS_DETAY_W WHERE FINANS_DETAY_W.KART =" & DT.Rows(ix).Item("ID").ToString & " AND FINANS_DETAY_W.DOVIZ_AD  =" & DOVIZ_AD.ToString, YENI.Text)
                        BAKIYE = BAKIYE - DEVIRCEKSENET
                    End If
                    If BAKIYE <> 0 Then
                        Dim d As New Hashtable
                        d.Add("ID", 0)
                        d.Add("FINANS", "FOREGEN_KEY")
                        d.Add("DOVIZ_AD", DOVIZ_AD)
                        ' Currency 1 gets rate 1. Any other currency takes the latest SATIS rate
                        ' from the old database, and a missing or zero rate falls back to 1.
                        If DOVIZ_AD = 1 Then
                            d.Add("KUR", 1)
                        Else
                            Dim Kur As Decimal = _dbl.GetDecimal("SELECT SATIS FROM DOVIZ_KUR_SON  WHERE (DOVIZ_AD = " & DOVIZ_AD & ")", ESKI.Text)
                            If Kur = 0 Then Kur = 1
                            d.Add("KUR", Kur)
                        End If
                        ' TIP picks the operation type, and the sign of the balance picks the
                        ' side. A positive balance debits the card against VarMasrafKart, and a
                        ' negative one does the reverse. For example, TIP 2 with -450 gives
                        ' borrower VarMasrafKart, creditor the card, type 107 and TUTAR 450. A TIP
                        ' outside 1 to 3 adds no card fields.
                        Select Case CInt(DT.Rows(ix).Item("TIP"))
                            Case 1

                                If BAKIYE > 0 Then
                                    d.Add("KART_BORCLU", DT.Rows(ix).Item("ID"))
                                    d.Add("KART_ALACAKLI", VarMasrafKart)
                                    d.Add("FINANS_ISLEM_TURU", 62)
                                Else
                                    d.Add("KART_BORCLU", VarMasrafKart)
                                    d.Add("KART_ALACAKLI", DT.Rows(ix).Item("ID"))
                                    d.Add("FINANS_ISLEM_TURU", 63)
                                End If
                            Case 2
                                If BAKIYE > 0 Then
                                    d.Add("KART_BORCLU", DT.Rows(ix).Item("ID"))
                                    d.Add("KART_ALACAKLI", VarMasrafKart)
                                    d.Add("FINANS_ISLEM_TURU", 64)
                                Else
                                    d.Add("KART_BORCLU", VarMasrafKart)
                                    d.Add("KART_ALACAKLI", DT.Rows(ix).Item("ID"))
                                    d.Add("FINANS_ISLEM_TURU", 107)
                                End If
                            Case 3
                                If BAKIYE > 0 Then
                                    d.Add("KART_BORCLU", DT.Rows(ix).Item("ID"))
                                    d.Add("KART_ALACAKLI", VarMasrafKart)
                                    d.Add("FINANS_ISLEM_TURU", 67)
                                Else
                                    d.Add("KART_BORCLU", VarMasrafKart)
                                    d.Add("KART_ALACAKLI", DT.Rows(ix).Item("ID"))
                                    d.Add("FINANS_ISLEM_TURU", 113)
                                End If
                        End Select
                        ' The amount is stored unsigned because the direction is already held by
                        ' which card is borrower and which is creditor.
                        d.Add("TUTAR", Math.Abs(BAKIYE))
                        d.Add("SECIM", 0)
                        d.Add("TAHSILID", 0)
                        d.Add("FIS", 0)
                        d.Add("VADE_TARIHI", TRH.EditValue)
                        d.Add("FK_PERSONEL", 0)
                        d.Add("ACIKLAMA", "Devir")
                        d.Add("TAKSIT_SAYISI", 1)
                        d.Add("ISLEM_TARIHI", TRH.EditValue)
                        d.Add("IS", "S")
                        d.Add("TABLO", "FINANS_DETAY")
                        CLS.Add(d)
                    End If
                Next ix
                ' When every balance nets to zero, CLS holds only the header, and that header is
                ' still saved.
                _dbl.Save(CLS, "", YENI.Text)
                If _dbl.HataDurumu = "E" Then
                    BILGI.Items.Add("Kart bakiyeler ALINAMADI")
                End If
                _dbl.HataDurumu = ""
                YAP.Items.Add("+++Kart bakiyeler alındı")
                Application.DoEvents()
            End If
        End If

        YAP.Items.Add("---SEQUNCES alınıyor")
        Application.DoEvents()

        ' Sequences are refreshed on the new database only after all rows with copied IDs are in
        ' place.
        I.Data = YENI.Text
        I.SequencesYenile()
        YAP.Items.Add("+++SEQUNCES alındı")
        Application.DoEvents()

        ' The two stock options are kept exclusive by their CheckedChanged handlers; with neither
        ' checked, no count slips are made.
        If STOK_BAKIYE_AL_tarih.EditValue OrElse STOK_BAKIYE_AL_SUAN.EditValue Then
            YAP.Items.Add("---Stok sayım fişleri oluşturuluyor")
            Application.DoEvents()
            ' One SAYIM slip is built per physical location (FIZIKI_MI = 1) in the new database,
            ' and a location with no stock rows gets no slip.
            Dim DT As DataTable = _dbl.GetDataTable("Select ID FROM LOKASYON WHERE (FIZIKI_MI = 1)", YENI.Text)
            For ix As Integer = 0 To DT.Rows.Count - 1
                Dim hsStok As New Hashtable From {{"LOKASYON", DT.Rows(ix).Item("ID").ToString}}
                Dim DT1 As DataTable
                ' The dated option passes TRH to DEVIR_STOK_MIKTAR; the other option calls
                ' DEVIR_STOK_MIKTAR_TUMU without a date.
                If STOK_BAKIYE_AL_tarih.EditValue Then
                    hsStok.Add("TARIH", TRH.EditValue)
                    DT1 = _dbl.GetDataTable("DEVIR_STOK_MIKTAR", hsStok, "ESKI")
                Else
                    DT1 = _dbl.GetDataTable("DEVIR_STOK_MIKTAR_TUMU", hsStok, "ESKI")
                End If
                If Not IsNothing(DT1) AndAlso DT1.Rows.Count > 0 Then
                    Dim p As New Hashtable
                    Dim CLS As New ArrayList
                    p.Add("ID", 0)
                    p.Add("LOKASYON", DT.Rows(ix).Item("ID").ToString)
                    p.Add("TARIH", TRH.EditValue)
                    p.Add("ACIKLAMA", "Devir")
                    p.Add("TABLO", "SAYIM")
                    p.Add("IS", "S")
                    CLS.Add(p)
                    ' Each stock row becomes one SAYIM_DETAY entry that copies unit, multiplier,
                    ' quantity, lot and serial flags, while code, serial number and text fields
                    ' are left empty.
                    For i1 As Integer = 0 To DT1.Rows.Count - 1
                        Dim d As New Hashtable
                        Dim D1 As DataRow = DT1.Rows(i1)
                        d.Add("ID", 0)
                        d.Add("SAYIM", "FOREGEN_KEY")
                        d.Add("KOD", "")
                        d.Add("STOK", D1("STOK"))
                        d.Add("BARKOD", D1("BARKOD"))
                        d.Add("ACIKLAMA", "")
                        d.Add("KOLI_BARKODU", "")
                        d.Add("STOK_BIRIM", D1("STOK_BIRIM"))
                        d.Add("CARPAN", D1("CARPAN"))
                        d.Add("KAB", "")
                        d.Add("HK_MIKTAR_FIS", "")
                        d.Add("MIKTAR", D1("MIKTAR"))
                        d.Add("SERINO_ZORUNLU", D1("SERINO_ZORUNLU"))
                        d.Add("SERI_NO", "")
                        d.Add("PARTINO", D1("PARTINO"))
                        d.Add("PARTINO_ZORUNLU", D1("PARTINO_ZORUNLU"))
                        d.Add("TABLO", "SAYIM_DETAY")
                        d.Add("IS", "S")
                        CLS.Add(d)
                    Next i1
                    _dbl.HataDurumu = ""
                    _dbl.Save(CLS, "", YENI.Text)
                    If _dbl.HataDurumu = "E" Then
                        BILGI.Items.Add("Stok sayım fişi ALINAMADI LOKASYON=" & DT.Rows(ix).Item("ID").ToString)
                    End If
                    _dbl.HataDurumu = ""
                End If
            Next ix
            YAP.Items.Add("+++Stok sayım fişleri oluşturuldu")
            Application.DoEvents()
        End If
        YAP.Items.Add("***İşlem sırası tamamlandı ***index atılacak")
        YAP.Items.Add("***Indexler yenilenecek sağtaraftan izleyiniz")

    End Sub
    ''' <summary>
    ''' ISLEMLER gets its value table first. BASLA is then enabled only if both connection strings
    ''' named ESKI and YENI exist, apart from LocalSqlServer, and the project and location pickers
    ''' are filled from YENI.
    ''' </summary>
    Private Sub DEVIR_Load(sender As Object, e As EventArgs) Handles Me.Load
        I.ValueTable = HasTable
        Dim EskiKo, YeniKo As Boolean
        TRH.EditValue = Date.Now.Date
        For Each CS As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
            If CS.Name <> "LocalSqlServer" Then
                If CS.Name.Trim = "ESKI" Then
                    EskiKo = True
                End If
                If CS.Name.Trim = "YENI" Then
                    YeniKo = True
                End If
            End If
        Next
        If Not EskiKo Then
            ' The missing-string message is written into the text box that the rest of the form
            ' passes to _dbl as its connection argument.
            ESKI.Text = "ESKI isimli con.str yok"
            BASLA.Enabled = False
        End If
        If Not YeniKo Then
            YENI.Text = "YENI isimli con.str yok"
            BASLA.Enabled = False
        Else
            _dbl.Doldur("Select ID , AD FROM PROJE", PROJE, "YENI")
            _dbl.Doldur("Select ID, USTID, AD FROM LOKASYON", LOKASYON, "YENI")
        End If
    End Sub
    Private Function FinansaEkleIdyiVer(Optional ByVal kasaId As Long = 0) As Long
        Dim p As New Hashtable
        Dim CLS As New ArrayList
        p.Add("ID", 0)
        p.Add("PROJE", PROJE.EditValue)
        p.Add("LOKASYON", LOKASYON.EditValue)
        p.Add("KASA_AD", kasaId)
        p.Add("BELGENO", "DEVIR-" & TRH.EditValue)
        p.Add("TARIH", TRH.EditValue)
        p.Add("ISLEM_TARIHI", TRH.EditValue)
        p.Add("FIS", 0)
        p.Add("BAGLI_FINANS", 0)
        p.Add("MOBIL_MI", 0)
        p.Add("IS", "S")
        p.Add("TABLO", "FINANS")
        CLS.Add(p)
        _dbl.Save(CLS, "", YENI.Text)
        If _dbl.HataDurumu = "E" Then
            BILGI.Items.Add("Kart bakiyeler ALINAMADI")
            Return 0
        Else
            Return _dbl.HataDurumu
        End If
    End Function
    ''' <summary>
    ''' Points ISLEMLER at the new database before asking it to empty demo data, and returns its
    ''' success flag.
    ''' </summary>
    Public Function DemoDatayiBosalt() As Boolean
        I.Data = YENI.Text
        Return I.DemoDatayiBosalt(Nothing)
    End Function

    ''' <summary>
    ''' Messages raised by ISLEMLER go to the same BILGI list as the transfer failures, and DoEvents
    ''' shows them at once during long runs.
    ''' </summary>
    Private Sub I_Mesaj(ByVal mesaj As String) Handles I.Mesaj
        BILGI.Items.Add(mesaj)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Checking the dated stock option clears the current-stock option; unchecking it changes
    ''' nothing.
    ''' </summary>
    Private Sub STOK_BAKIYE_AL_tarih_CheckedChanged(sender As Object, e As EventArgs) Handles STOK_BAKIYE_AL_tarih.CheckedChanged
        If STOK_BAKIYE_AL_tarih.Checked Then
            STOK_BAKIYE_AL_SUAN.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The mirror of the handler above, so at most one stock option stays checked.
    ''' </summary>
    Private Sub STOK_BAKIYE_AL_SUAN_CheckedChanged(sender As Object, e As EventArgs) Handles STOK_BAKIYE_AL_SUAN.CheckedChanged
        If STOK_BAKIYE_AL_SUAN.Checked Then
            STOK_BAKIYE_AL_tarih.Checked = False
        End If
    End Sub
End Class
