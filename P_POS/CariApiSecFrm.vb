' Shows the given ApiCariDto list in a grid and lets the user pick one record. OK or Enter in the
' grid stores the focused row in secilem, Cancel clears it, and all three close the form, so
' callers read secilem afterwards, with Nothing meaning no choice.
Partial Public Class CariApiSecFrm
    ''' <summary>
    ''' Stays Nothing when the user cancels or no row has focus.
    ''' </summary>
    Public secilem As ApiCariDto = Nothing
    Public Sub New(ByVal list As List(Of ApiCariDto))
        InitializeComponent()
        CallerManeger.GetInstance.TopMost(True)
        CARI_GRD.DataSource = list
    End Sub
    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Detaches the caller's list from the grid before the form closes.
        CARI_GRD.DataSource = Nothing
    End Sub


    Private Sub CariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Height = Sabitler.ScreenH

        'Kodlar
        Sabitler.Dil.Change(Me)

        CARI_GW.Columns("UyeNo").Width = 100
        CARI_GW.Columns("AidatBorcu").Width = 100
        CARI_GW.Columns("Indirim").Width = 100

    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        secilem = Nothing
        Me.Close()
    End Sub
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        CariSec()
    End Sub
    Private Sub CariSec()
        Dim obj = CARI_GW.GetFocusedRow
        If Not IsNothing(obj) Then
            ' TryCast yields Nothing if the focused row is not an ApiCariDto.
            secilem = TryCast(obj, ApiCariDto)
        End If
        Me.Close()
    End Sub

    Private Sub CARI_GW_KeyDown(sender As Object, e As KeyEventArgs) Handles CARI_GW.KeyDown
        If e.KeyCode = Keys.Enter Then
            CariSec()
        End If
    End Sub

End Class
