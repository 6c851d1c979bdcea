' Settles the cash a delivery courier is holding. The constructor takes the courier's total, the
' courier's receipt rows and the courier id, and subtracts the part already paid online. On load,
' a grid lists payment types plus a row for the courier, and the user enters how much was handed
' over under each type; each edit refreshes the received and remaining totals. On confirmation,
' receipts paid online through a platform are recorded in full. Every other receipt is covered by
' drawing down the grid amounts in order, then saved with its payment, its paid amount and, if
' fully covered, its closed flag.
Option Strict Off
Imports Extensions
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ComponentModel

Public Class PaketPersonelTahasilati
    ''' <summary>
    ''' Total the courier carries, including receipts already paid online; the displayed balances
    ''' subtract the online part from it.
    ''' </summary>
    Private ReadOnly _personeldekiTutar As Decimal
    Private ReadOnly _fisTable As DataTable
    ''' <summary>
    ''' Rebuilt on each load; its TUTAR cells are both the user's input and the pool GetTahsilat
    ''' draws down, so they shrink while receipts are settled.
    ''' </summary>
    Private _tahsilatTable As DataTable
    Private ReadOnly _onlineTahsilEdilenTutar As Decimal
    Private ReadOnly _paketciId As Int64


    Public Sub New(ByVal toplamTutar As Decimal, ByVal fisTable As DataTable, paketciId As Long)
        InitializeComponent()
        _personeldekiTutar = toplamTutar
        _fisTable = fisTable
        ' Computed before the labels are filled; e.g. a total of 500 with 120 paid online shows
        ' 120 and 380.
        _onlineTahsilEdilenTutar = OnlineTahsilatToplami()
        dOnlineTahsilatTutar.Text = Yuvarla(_onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
        dToplamTutar.Text = Yuvarla(_personeldekiTutar - _onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
        _paketciId = paketciId
    End Sub


    Private Sub PaketPersonelTahasilati_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Top = 10
        Height = ScreenH - 100
        KartlatiYerlestir()
        Dil.Change(Me)
    End Sub

#Region "TAHSILATLAR"

    ''' <summary>
    ''' Point card, coupon card and the -1 entry are left out so they cannot settle receipts. The
    ''' courier's own row is appended last, so its amount is drawn only after every other type is
    ''' used up.
    ''' </summary>
    Private Sub KartlatiYerlestir()
        _tahsilatTable = New DataTable("Tahsilat")
        _tahsilatTable.Columns.Add("ID", GetType(Long))
        _tahsilatTable.Columns.Add("AD", GetType(String))
        _tahsilatTable.Columns.Add("TUTAR", GetType(Decimal))

        For Each tahsilatInfo As BankaPosInfo In TahsilatButonlariInfoListData
            If _
                tahsilatInfo.ID <> PuanKartId AndAlso
                tahsilatInfo.ID <> -1 AndAlso
                tahsilatInfo.ID <> KupunKartId Then
                Dim dr As DataRow = _tahsilatTable.NewRow()
                dr("ID") = tahsilatInfo.ID
                dr("AD") = tahsilatInfo.AD
                dr("TUTAR") = 0
                _tahsilatTable.Rows.Add(dr)
            End If
        Next

        Dim row As DataRow = _tahsilatTable.NewRow()
        row("ID") = _paketciId
        row("AD") = paketciAdi.Text
        row("TUTAR") = 0
        _tahsilatTable.Rows.Add(row)

        tahsilatTiplari.DataSource = _tahsilatTable
        ' The ID column stays hidden; TahsilatKaydet still reads it as the card id.
        gw.Columns("ID").Visible = False
        Dil.Change(tahsilatTiplari)
    End Sub

    ''' <summary>
    ''' Cancelling the editor on AD keeps payment names read-only, while amounts stay editable.
    ''' </summary>
    Private Sub GW_ShownEditor(sender As Object, e As CancelEventArgs) Handles gw.ShowingEditor
        Dim colName As String = gw.FocusedColumn.FieldName.ToString()
        Select Case colName
            Case "AD"
                e.Cancel = True
            Case Else

        End Select
    End Sub

    Private Sub gw_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gw.CellValueChanged
        Dim colname As String = e.Column.FieldName
        Select Case colname
            Case "TUTAR"
                AltToplam()
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Sums TUTAR over the visible grid rows. E.g. total 500, online 120, entries 200 and 100 give
    ''' received 300 and remaining 500 - 300 - 120 = 80.
    ''' </summary>
    Private Sub AltToplam()
        Dim alinanTutar = 0D
        For i As Integer = 0 To gw.RowCount - 1
            Dim row As DataRow = gw.GetDataRow(i)
            alinanTutar += Conv.CDec_(row("TUTAR"), 0)
        Next
        dAlinanTutar.Text = Yuvarla(alinanTutar).ToString("N" & Yuvarlamasayisi)
        dKalanTutar.Text = Yuvarla(_personeldekiTutar - alinanTutar - _onlineTahsilEdilenTutar).ToString("N" & Yuvarlamasayisi)
    End Sub
#End Region

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Close()
    End Sub

    ''' <summary>
    ''' A receipt counts as paid online only if its payment type contains "online"
    ''' (case-insensitive) and it has a nonzero YS_ORDER_ID, a non-empty GETIR or a nonzero
    ''' BURDANBI.
    ''' </summary>
    Private Function OnlineTahsilatToplami() As Decimal
        Dim toplamTahsilatTutari As Decimal = 0
        For Each rr As DataRow In _fisTable.Rows
            Dim fisTutari As Decimal = Conv.CDec_(rr("TUTAR"), 0)
            Dim tlrtahsilattrl = rr("TAHSILAT_TURU").ToString.ToLower
            If tlrtahsilattrl.Contains("online") Then
                If Conv.Clng_(rr("YS_ORDER_ID"), 0) <> 0 Then
                    toplamTahsilatTutari += fisTutari
                ElseIf rr("GETIR").ToString.ExNotEmpty Then
                    toplamTahsilatTutari += fisTutari
                ElseIf Conv.Clng_(rr("BURDANBI"), 0) <> 0 Then
                    toplamTahsilatTutari += fisTutari
                End If
            End If
        Next

        Return toplamTahsilatTutari
    End Function
    ''' <summary>
    ''' Declining the confirmation returns before anything is written.
    ''' </summary>
    Private Sub Tahsilat()
        Using SorMesajciFrm
            SorMesajciFrm.MesajMetni = Dil.Cevir("TOPLU_TAHSILAT_TAMALAMAK_ISTIYOR_MUSUNUZ", False)
            If SorMesajciFrm.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
        End Using

        For Each rr As DataRow In _fisTable.Rows
            Dim fisTutari As Decimal = Conv.CDec_(rr("TUTAR"), 0)
            Dim tlrtahsilattrl = rr("TAHSILAT_TURU").ToString.ToLower
            Dim ent_type As Integer = Conv.CInt_(rr("ENT_TYPE"), 0)
            If tlrtahsilattrl.Contains("online") Then
                ' Online receipts of these integration types are saved in full under the
                ' platform's negated id and marked closed. Online receipts of any other type fall
                ' through to the grid amounts like cash ones.
                If ent_type.In(1, 6) Then
                    Dim kartInfoList = New List(Of TahislatInfo) From
                    {
                        New TahislatInfo With {.Id = YemekSepetiOnlineTahsilatId * -1, .Ad = "Yemek Sepeti online", .Tutar = fisTutari}
                    }
                    TahsilatKaydet(kartInfoList, rr, True)
                    Continue For
                ElseIf ent_type = 2 Then
                    Dim kartInfoList = New List(Of TahislatInfo) From
                    {
                        New TahislatInfo With {.Id = GetirOnlineTahsilatId * -1, .Ad = "Getir online", .Tutar = fisTutari}
                    }
                    TahsilatKaydet(kartInfoList, rr, True)
                    Continue For
                ElseIf ent_type = 4 Then
                    Dim kartInfoList = New List(Of TahislatInfo) From
                    {
                        New TahislatInfo With {.Id = BurdanbiOnlineTahsilatId * -1, .Ad = "Burdanbi online", .Tutar = fisTutari}
                    }

                    TahsilatKaydet(kartInfoList, rr, True)
                    Continue For
                ElseIf ent_type = 3 Then
                    Dim kartInfoList = New List(Of TahislatInfo) From
                    {
                        New TahislatInfo With {.Id = TrendYolOnlineTahsilatId * -1, .Ad = "Trendyol online", .Tutar = fisTutari}
                    }

                    TahsilatKaydet(kartInfoList, rr, True)
                    Continue For
                ElseIf ent_type = 7 Then
                    Dim kartInfoList = New List(Of TahislatInfo) From
                    {
                        New TahislatInfo With {.Id = MigrosOnlineTahsilatId * -1, .Ad = "Migros Yemek Online", .Tutar = fisTutari}
                    }

                    TahsilatKaydet(kartInfoList, rr, True)
                    Continue For
                End If
            End If
            ' The receipt closes only when the grid covered its whole amount; a partial cover
            ' records what was available and leaves it open. Because grid rows drain as they are
            ' used, receipts earlier in _fisTable are served first.
            Dim kartInfoListi As List(Of TahislatInfo) = GetTahsilat(fisTutari)
            If IsNothing(kartInfoListi) Then
                Continue For
            End If
            TahsilatKaydet(kartInfoListi, rr, kartInfoListi.Sum(Function(item) item.Tutar) = fisTutari)
        Next
    End Sub

    ''' <summary>
    ''' Takes grid amounts in row order, skipping zero or negative ones, until the receipt is
    ''' covered. E.g. rows 30 and 50 against a receipt of 60: the first gives 30 (row to 0, 30 still
    ''' owed), and the second gives 30 (row left at 20). The result sums to 60; if the grid runs
    ''' out, it sums to less.
    ''' </summary>
    Private Function GetTahsilat(fisTutari As Decimal) As List(Of TahislatInfo)
        Dim kartInfoList As New List(Of TahislatInfo)

        For Each rrr As DataRow In _tahsilatTable.Rows
            Dim kartTutari As Decimal = CDec_(rrr("TUTAR"), 0)
            If kartTutari <= 0 Then
                Continue For
            End If
            Dim kartId As Long = Conv.Clng_(rrr("ID"), 0)
            Dim kartAd As String = rrr("AD").ToString()

            If kartTutari = fisTutari Then
                kartInfoList.Add(New TahislatInfo With {.Id = kartId, .Ad = kartAd, .Tutar = kartTutari})
                rrr("TUTAR") = 0
                Return kartInfoList
            ElseIf kartTutari > fisTutari Then
                kartInfoList.Add(New TahislatInfo With {.Id = kartId, .Ad = kartAd, .Tutar = fisTutari})
                rrr("TUTAR") = kartTutari - fisTutari
                Return kartInfoList
            ElseIf kartTutari < fisTutari Then
                kartInfoList.Add(New TahislatInfo With {.Id = kartId, .Ad = kartAd, .Tutar = kartTutari})
                fisTutari -= kartTutari
                rrr("TUTAR") = 0
            End If
        Next

        Return kartInfoList

    End Function

    ''' <summary>
    ''' Reports delivery first, then turns each payment line into a Tahsilat and hands them to
    ''' Toplamlar. Toplamlar produces the save items for the receipt id, and the receipt row update
    ''' runs alongside the FIS_KAYIT save through the same LocalDataLayer.
    ''' </summary>
    Private Sub TahsilatKaydet(ByVal kart As List(Of TahislatInfo), ByVal row As DataRow, ByVal kapandi As Boolean)
        PaketTeslimEdildi(row)
        Dim _tahsilatlar As New Toplamlar
        Dim tahsilatIslermi As New ArrayList
        Using ldb As New LocalDataLayer
            For Each kartInfo As TahislatInfo In kart
                Dim tahsilatNew As New Tahsilat
                tahsilatNew.Id = 0
                tahsilatNew.KartId = kartInfo.Id
                tahsilatNew.Ad = kartInfo.Ad.Replace(vbCrLf, " ")
                ' Amounts are booked in the local currency at rate 1 on both sides, as credit with
                ' no debit or discount.
                tahsilatNew.DovizAdAlacak = DovizAdId
                tahsilatNew.KurAlacak = 1
                tahsilatNew.DovizAdBorc = DovizAdId
                tahsilatNew.KurBorc = 1
                tahsilatNew.Alacak = kartInfo.Tutar
                tahsilatNew.Borc = 0
                tahsilatNew.Indirim = 0
                _tahsilatlar.SetTahsilat = tahsilatNew
                _tahsilatlar.Tutar = kartInfo.Tutar
            Next
            Dim fisId As Long = Clng_(row("ID"), 0)
            _tahsilatlar.GetTahsilatIsSave(tahsilatIslermi, fisId)
            ' Invariant culture keeps a dot as the decimal separator inside the SQL text. The
            ' receipt is also stamped with this PC's id.
            ldb.AddFirstRunSql("UPDATE POS_GECICI SET  PC_ID=" & PcId & ",ODENEN_TUTAR = ODENEN_TUTAR + " & _tahsilatlar.Tutar.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & fisId)
            If kapandi Then
                ' Only fully covered receipts get a closing time and KAPANDI = 1.
                ldb.AddFirstRunSql("UPDATE POS_GECICI SET  PC_ID=" & PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & fisId)
            End If
            ldb.Save(tahsilatIslermi, "FIS_KAYIT", Nothing)
        End Using
    End Sub
    ''' <summary>
    ''' Only rows with a positive ENT_TYPE came from an integration; they report delivery with their
    ''' ENT_ID.
    ''' </summary>
    Private Sub PaketTeslimEdildi(row As DataRow)
        Dim entType As Long = Clng_(row("ENT_TYPE"), 0)
        If entType > 0 Then
            Dim ysOrderId As String = row("ENT_ID").ToString
            ManageEntegrasyon.GetInstance.TeslimEdildi(entType, ysOrderId)
        End If
    End Sub

    ''' <summary>
    ''' The form closes after Tahsilat whether or not the confirmation was accepted.
    ''' </summary>
    Private Sub tahsilatAl_Click(sender As Object, e As EventArgs) Handles tahsilatAl.Click
        Tahsilat()
        Close()
    End Sub

    ''' <summary>
    ''' One payment line for a receipt: card id (negated platform id for online receipts), display
    ''' name and amount.
    ''' </summary>
    Public Class TahislatInfo
        Public Id As Long
        Public Ad As String
        Public Tutar As Decimal
    End Class

End Class
