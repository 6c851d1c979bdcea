Partial Public Class PrivateCardTypeForm
    ''' <summary>
    ''' A zero card id places the dialog at the product list top, any other value centres it; the id
    ''' is also copied into each recorded payment.
    ''' </summary>
    ReadOnly _hediyeCekiniKullananKartId As Long
    ''' <summary>
    ''' Each successful scan adds one entry; cancelling clears the list.
    ''' </summary>
    Public Tahsilatlar As New List(Of Tahsilat)
    ''' <summary>
    ''' The full remaining amount is both requested from the card service and recorded as the card
    ''' amount.
    ''' </summary>
    Public _kalan As Decimal
    ''' <summary>
    ''' Holds the service's ProcessId from the last successful scan.
    ''' </summary>
    Public CekiId As Long
    Private _taramaSuruyor As Boolean
    Public Sub New(hediyeCekiniKullananKartId As Long, kalan As Decimal)
        InitializeComponent()
        _hediyeCekiniKullananKartId = hediyeCekiniKullananKartId
        _kalan = kalan
    End Sub
    Private Sub HEDIYE_CEKI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _hediyeCekiniKullananKartId = 0 Then
            SetLocationProductListTop(Me)
        Else
            SetLocationCenter(Me)
        End If
        Dil.Change(Me)
        Me.KeyPreview = True
    End Sub

    Private Sub TahsilatIsle()

        ' Currencies and rates are fixed at 1 and Alacak, Borc and Indirim are zero, so the amount
        ' is carried only in HediyeCekiTutar.
        Dim tahsilat = New Tahsilat With {
                .Id = 0,
                .KartId = _hediyeCekiniKullananKartId,
                .Ad = PrivateCardType,
                .DovizAdAlacak = 1,
                .KurAlacak = 1,
                .DovizAdBorc = 1,
                .KurBorc = 1,
                .Alacak = 0,
                .Borc = 0,
                .Indirim = 0,
                .HediyeCekiTutar = Me._kalan,
                .HediyeCekiId = CekiId
            }
        Tahsilatlar.Add(tahsilat)
    End Sub


    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavyex.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
        SCAN.Focus()
    End Sub

    Private Sub HediyeCeki_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including after a successful payment.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Tahsilatlar.Clear()
        Me.Close()
    End Sub

    Private Sub HediyeCeki_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub HediyeCeki_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        SCAN.Focus()
    End Sub
    Private Async Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        Await HediyeCekiileTahsilat()
    End Sub
    Private Async Function HediyeCekiileTahsilat() As Task
        If _taramaSuruyor Then Return
        _taramaSuruyor = True
        Try
            ' The Try has no Catch, so errors from the scan or from CLng leave this method; the
            ' Finally still runs.
            Dim hediyeceki = Await PrivateCard.Factory.Instance().Api.ScanCardAsync(SCAN.Text, _kalan)
            If hediyeceki.Success Then
                ' Must be set before TahsilatIsle, which copies CekiId into the payment.
                CekiId = CLng(hediyeceki.ProcessId)
                Me.TahsilatIsle()
                Dim belgeNotu As New Notlar
                belgeNotu.NewSave(Pos_ekrani.Id, hediyeceki.ReferenceCode, Notlar.Tip.BELGE_NOTU)
                ' Setting DialogResult closes the form when it is shown modally.
                DialogResult = DialogResult.OK
            Else
                ' On failure the dialog stays open so the cashier can retry.
                DRM.Text = hediyeceki.Message
            End If
        Finally
            _taramaSuruyor = False
            SCAN.Focus()
            ' Selecting all lets the next scan or typed number replace the old text.
            SCAN.SelectAll()
        End Try
    End Function

    Private Async Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs) Handles SCAN.KeyDown
        If e.KeyCode = Keys.Enter Then
            Await HediyeCekiileTahsilat()
        End If
    End Sub
End Class
