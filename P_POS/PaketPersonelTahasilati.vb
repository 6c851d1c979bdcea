Partial Public Class PaketPersonelTahasilati
    ''' <summary>
    ''' Cash total the courier is holding, including what was already paid online; online amounts
    ''' are subtracted from it for display.
    ''' </summary>
    Private ReadOnly _personeldekiTutar As Decimal
    Private ReadOnly _fisTable As DataTable
    Private _tahsilatTable As DataTable
    Private ReadOnly _onlineTahsilEdilenTutar As Decimal
    Private ReadOnly _paketciId As Long
    Public Sub New(toplamTutar As Decimal, fisTable As DataTable, paketciId As Long)
        InitializeComponent()
        _personeldekiTutar = toplamTutar
        _fisTable = fisTable
        ' _fisTable must be assigned before this call, because OnlineTahsilatToplami reads its
        ' rows.
        _onlineTahsilEdilenTutar = OnlineTahsilatToplami()
        dOnlineTahsilatTutar.Text = Yuvarla(_onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
        ' The expected hand-in excludes online payments. For example, a total of 500 with 120 paid
        ' online shows 380.
        dToplamTutar.Text = Yuvarla(_personeldekiTutar - _onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
        _paketciId = paketciId
    End Sub

    Private Sub PaketPersonelTahasilati_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sizes the window to the screen height minus 100, starting 10 pixels from the top.
        [Top] = 10
        Height = ScreenH - 100
        KartlatiYerlestir()
        Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' Builds the editable payment table: one row per payment button, then one row for the courier,
    ''' all starting at zero. Every row has ID, AD and TUTAR columns, and GetTahsilat later reads
    ''' these same rows in order.
    ''' </summary>
    Private Sub KartlatiYerlestir()
        _tahsilatTable = New DataTable("Tahsilat")
        _tahsilatTable.Columns.Add("ID", GetType(Long))
        _tahsilatTable.Columns.Add("AD", GetType(String))
        _tahsilatTable.Columns.Add("TUTAR", GetType(Decimal))
        For Each bankaPosInfo In TahsilatButonlariInfoListData
            ' Rows whose ID is PuanKartId, -1 or KupunKartId get no payment row, so no amount can
            ' be entered for them.
            If bankaPosInfo.ID = PuanKartId Then Continue For
            If bankaPosInfo.ID = -1 Then Continue For
            If bankaPosInfo.ID = KupunKartId Then Continue For
            Dim row1 = _tahsilatTable.NewRow
            row1("ID") = bankaPosInfo.ID
            row1("AD") = bankaPosInfo.AD
            row1("TUTAR") = 0
            _tahsilatTable.Rows.Add(row1)
        Next
        ' The courier row takes its ID from _paketciId and its name from paketciAdi's current
        ' text, so that label must be set before Load runs.
        Dim row As DataRow = _tahsilatTable.NewRow
        row("ID") = _paketciId
        row("AD") = paketciAdi.Text
        row("TUTAR") = 0
        _tahsilatTable.Rows.Add(row)
        tahsilatTiplari.DataSource = _tahsilatTable
        gw.Columns("ID").Visible = False
        Dil.Change(tahsilatTiplari)
    End Sub
    ''' <summary>
    ''' Cancelling the editor on AD keeps the names read-only, so only TUTAR can be edited.
    ''' </summary>
    Private Sub GW_ShownEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gw.ShowingEditor
        Dim fieldName As String = gw.FocusedColumn.FieldName.ToString
        Select Case fieldName
            Case "AD"
                e.Cancel = True
        End Select
    End Sub

    Private Sub gw_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gw.CellValueChanged
        Dim fieldName As String = e.Column.FieldName
        Select Case fieldName
            Case "TUTAR"
                AltToplam()
        End Select
    End Sub

    ''' <summary>
    ''' Sums TUTAR over the view's rows and shows the received and remaining amounts. For example, a
    ''' total of 500, 120 online and 300 entered leaves 80 remaining.
    ''' </summary>
    Private Sub AltToplam()
        Dim alinanMiktar As Decimal = 0
        For index = 0 To gw.RowCount - 1
            Dim row As DataRow = gw.GetDataRow(index)
            alinanMiktar += Conv.CDec_(row("TUTAR"), 0)
        Next
        dAlinanTutar.Text = Yuvarla(alinanMiktar).ToString("N" & Yuvarlamasayisi)
        dKalanTutar.Text = Yuvarla(_personeldekiTutar - alinanMiktar - _onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
    End Sub
    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Close()
    End Sub
    ''' <summary>
    ''' Adds up TUTAR for receipts whose payment type contains "online". The lowercase match also
    ''' accepts "onlıne", because ToLower under Turkish culture turns "I" into a dotless "ı".
    ''' </summary>
    Private Function OnlineTahsilatToplami() As Decimal
        Dim toplam = 0D
        For Each item As DataRow In _fisTable.Rows
            Dim tutar = Conv.CDec_(item("TUTAR"), 0D)
            Dim tahsilatTuru As String = item("TAHSILAT_TURU").ToString.ToLower
            If tahsilatTuru.Contains("online") OrElse tahsilatTuru.Contains("onlıne") Then
                toplam += tutar
            End If
        Next
        Return toplam
    End Function

    ''' <summary>
    ''' Asks for confirmation, then settles every receipt in table order. Earlier receipts use up
    ''' the entered amounts first, because GetTahsilat lowers the payment rows as it goes.
    ''' </summary>
    Private Sub Tahsilat()
        Using SorMesajciFrm
            SorMesajciFrm.MesajMetni = Dil.Cevir("TOPLU_TAHSILAT_TAMALAMAK_ISTIYOR_MUSUNUZ", False)
            If Not SorMesajciFrm.ShowDialog = DialogResult.OK Then Exit Sub
        End Using
        For Each fis As DataRow In _fisTable.Rows
            Dim tutar = Conv.CDec_(fis("TUTAR"), 0D)
            Dim tahsilatTuru As String = fis("TAHSILAT_TURU").ToString.ToLower
            Dim entType As Integer = Conv.CInt_(fis("ENT_TYPE"), 0)
            If tahsilatTuru.Contains("online") OrElse tahsilatTuru.Contains("onlıne") Then
                ' Online receipts from ENT_TYPE 1 or 6, 3 and 7 are booked in full against their
                ' platform's online id and always marked closed. Online receipts with any other
                ' ENT_TYPE fall through to the cash split below.
                If entType.In({1, 6}) Then
                    ' The platform id is negated before it is stored as the card id.
                    Dim yemekSepetiTutar As New List(Of TahislatInfo) From {New TahislatInfo With {.Id = YemekSepetiOnlineTahsilatId * -1, .Ad = "Yemek Sepeti online", .Tutar = tutar}}
                    TahsilatKaydet(yemekSepetiTutar, fis, True)
                    Continue For
                ElseIf entType = 3 Then
                    Dim trendyolTutar As New List(Of TahislatInfo) From {New TahislatInfo With {.Id = TrendYolOnlineTahsilatId * -1, .Ad = "Trendyol online", .Tutar = tutar}}
                    TahsilatKaydet(trendyolTutar, fis, True)
                    Continue For
                ElseIf entType = 7 Then
                    Dim migrosTutar As New List(Of TahislatInfo) From {New TahislatInfo With {.Id = MigrosOnlineTahsilatId * -1, .Ad = "Migros Yemek Online", .Tutar = tutar}}
                    TahsilatKaydet(migrosTutar, fis, True)
                    Continue For
                End If
            End If
            Dim tahsilatListesi = GetTahsilat(tutar)
            If IsNothing(tahsilatListesi) Then Continue For
            Dim tahsilEdilenToplami As New Decimal
            tahsilEdilenToplami += tahsilatListesi.Sum(Function(item) item.Tutar)
            ' A receipt closes only when the split covers it exactly. Anything less leaves it open
            ' with a partial payment.
            Dim kapandi As Boolean = (tahsilEdilenToplami = tutar)
            TahsilatKaydet(tahsilatListesi, fis, kapandi)
        Next
    End Sub

    ''' <summary>
    ''' Covers fisTutari by walking the payment rows in order and taking from each positive row
    ''' until the amount is covered. Each row's TUTAR is lowered by what was taken. For example,
    ''' with rows 100 and 50 and a receipt of 120, it takes 100 (that row drops to 0) and 20 (that
    ''' row drops to 30). A next receipt of 40 gets only 30 and comes back short, so it stays open.
    ''' </summary>
    Private Function GetTahsilat(fisTutari As Decimal) As List(Of TahislatInfo)
        Dim liste As New List(Of TahislatInfo)
        For Each row As DataRow In _tahsilatTable.Rows
            Dim tahsilatTutar = CDec_(row("TUTAR"), 0D)
            If tahsilatTutar > 0D Then
                Dim tahsilatId = Conv.Clng_(row("ID"), 0)
                Dim tahsilatAd = row("AD").ToString
                If tahsilatTutar = fisTutari Then
                    liste.Add(New TahislatInfo With {
                        .Id = tahsilatId,
                        .Ad = tahsilatAd,
                        .Tutar = tahsilatTutar
                        })
                    row("TUTAR") = 0
                    Return liste
                ElseIf tahsilatTutar > fisTutari Then
                    liste.Add(New TahislatInfo With {
                        .Id = tahsilatId,
                        .Ad = tahsilatAd,
                        .Tutar = fisTutari
                        })
                    row("TUTAR") = tahsilatTutar - fisTutari
                    Return liste
                ElseIf tahsilatTutar < fisTutari Then
                    liste.Add(New TahislatInfo With {
                        .Id = tahsilatId,
                        .Ad = tahsilatAd,
                        .Tutar = tahsilatTutar
                        })
                    fisTutari -= tahsilatTutar
                    row("TUTAR") = 0
                End If
            End If
        Next
        Return liste
    End Function
    ''' <summary>
    ''' Receipts with ENT_TYPE greater than zero are reported as delivered to the integration
    ''' manager, using their ENT_ID as the reference.
    ''' </summary>
    Private Sub PaketTeslimEdildi(row As DataRow)
        Dim entType As Long = Clng_(row("ENT_TYPE"), 0)
        If entType > 0 Then
            Dim entRefId = row("ENT_ID").ToString
            Dim t1 = ManageEntegrasyon.GetInstance.TeslimEdildi(entType, entRefId)
        End If
    End Sub
    ''' <summary>
    ''' The form closes after Tahsilat returns, even when the user declines the confirmation.
    ''' </summary>
    Private Sub tahsilatAl_Click(sender As Object, e As EventArgs) Handles tahsilatAl.Click
        Tahsilat()
        Close()
    End Sub
    Public Class TahislatInfo
        Public Id As Long
        Public Ad As String
        Public Tutar As Decimal
    End Class
    ''' <summary>
    ''' Reports delivery, then turns each payment item into a Tahsilat at a rate of 1 in the local
    ''' currency. The receipt's records are collected into dizi, and update statements for the
    ''' receipt are added to db before the records are saved under FIS_KAYIT.
    ''' </summary>
    Private Async Sub TahsilatKaydet(kart As List(Of TahislatInfo), row As DataRow, kapandi As Boolean)
        PaketTeslimEdildi(row)
        Dim topla As New Toplamlar
        Dim dizi As New ArrayList
        Using db = New LocalDataLayer
            For Each item In kart
                Dim t As New Tahsilat
                t.Id = 0
                t.KartId = item.Id
                t.Ad = item.Ad.Replace(vbNewLine, " ")
                t.DovizAdAlacak = DovizAdId
                t.KurAlacak = 1
                t.DovizAdBorc = DovizAdId
                t.KurBorc = 1
                t.Alacak = item.Tutar
                t.Borc = 0
                t.Indirim = 0
                topla.SetTahsilat = t
                topla.Tutar = item.Tutar
            Next
            Dim fis_id = Clng_(row("ID"), 0)
            topla.GetTahsilatIsSave(dizi, fis_id)
            ' The amount is written with the invariant culture, so the SQL always gets a dot as
            ' the decimal separator whatever the machine's locale.
            db.AddFirstRunSql($"UPDATE POS_GECICI SET  PC_ID={PcId},ODENEN_TUTAR = ODENEN_TUTAR + {topla.Tutar.ToString(System.Globalization.CultureInfo.InvariantCulture)} WHERE ID={fis_id}")
            ' Only a fully covered receipt gets a closing time and KAPANDI = 1.
            If kapandi = True Then db.AddFirstRunSql($"UPDATE POS_GECICI SET  PC_ID={PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID={fis_id}")
            ' The receipt is removed from the mobile terminals before db.Save is called.
            Await MobilKasalardanFisiSil(fis_id)
            db.Save(dizi, "FIS_KAYIT")
        End Using
    End Sub

    ''' <summary>
    ''' Does nothing for id 0 or when no mobile terminals are listed. Otherwise it looks up the
    ''' receipt's mobile id with a stored procedure and, when one is found, removes it from each
    ''' terminal in turn.
    ''' </summary>
    Private Async Function MobilKasalardanFisiSil(id As Long) As Task
        If id = 0 Then Exit Function
        If MobilPosList.ExEmptyList Then Exit Function
        Dim mobilSikmaId = DataDapper.GetValue(Of MobilIdDto)($"EXEC POS_PELNOVAN_OR_SYBENO_ACIK @ID={id}", True)
        If mobilSikmaId.Has Then
            For Each item In MobilPosList
                Dim t1 = Await item.Remove(mobilSikmaId)
            Next
        End If
    End Function
End Class
