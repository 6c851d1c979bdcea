' Shows a receipt's contents and lets the user bring that receipt back onto the POS screen for
' editing. The constructor stores the receipt's context and reads its table from the local
' POS_GECICI row. Load disables the reopen button when reopening is not allowed. Reopening checks
' the user's rights and asks for confirmation. It then gets a receipt number from the server,
' deletes the receipt on the server and then locally, clears the local collections, and opens the
' POS screen on the same temporary record.
Imports P_Pos.Extensions
Imports P_POS.Sabitler

Public Class FisIcerigi
    Private ReadOnly _posGecici As Long
    Private ReadOnly _lokasyon As Long
    Private ReadOnly _tarih As Date
    Private ReadOnly _fisiEkranaAlma As Boolean = True

    Private ReadOnly _cari As Long
    Private ReadOnly _zno As Integer
    Private ReadOnly _masaId As Long

    Sub New(posGecici As Long, lokasyon As Long, tarih As DateTime, cari As Long, fisiEkranaAlma As Boolean, zno As Int32)
        _posGecici = posGecici
        _lokasyon = lokasyon
        _tarih = tarih
        _cari = cari
        _fisiEkranaAlma = fisiEkranaAlma
        _zno = zno
        ' ISNULL turns a missing table into 0. The table id is used only when logging permission
        ' checks.
        _masaId = DblLocal.GetLong("SELECT ISNULL(MASA,0) AS MASA FROM POS_GECICI WHERE ID=" & posGecici)
        InitializeComponent()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        Me.Close()
    End Sub

    Private Sub FisIcerigi_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dil.Change(Me)
        Me.KeyPreview = True

        ' The button is disabled if any one of these holds: e-receipts are enabled, the caller
        ' passed fisiEkranaAlma as False, or the register brand counts as a cash register.
        If FactoryFatura.GetInstance.Gonderici.EFis OrElse Not _fisiEkranaAlma OrElse YazarKasaUtil.Marka.IsKasa Then
            FisiEkranaAl.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Returns True when the right is already held, or when someone enters a password in
    ''' SifreSorFrm and a non-blank name comes back; kull then becomes that user's Id. The attempt
    ''' is logged either way, refusals included.
    ''' </summary>
    Private Function KontrolEkSifreYetkisiVarmi(yetkiVarmi As Boolean, yetkiSorusu As String) As Boolean

        KontrolEkSifreYetkisiVarmi = False

        Dim kull As Long = Kullanici

        If Not yetkiVarmi Then
            Using secimfrm As New SifreSorFrm()
                secimfrm.SorulanYetki = yetkiSorusu
                secimfrm.PosGecici = _posGecici
                secimfrm.ShowDialog()
                If Not String.IsNullOrWhiteSpace(secimfrm.Ad) Then
                    kull = secimfrm.Id
                    KontrolEkSifreYetkisiVarmi = True
                End If
            End Using
        Else
            KontrolEkSifreYetkisiVarmi = True
        End If

        KaydetPosYetkiIslemleri(_posGecici, _masaId, False, yetkiSorusu, kull, "Fişi ekrana alma", "")
    End Function

    Private Sub FisiEkranaAl_Click(sender As Object, e As EventArgs) Handles FisiEkranaAl.Click

        ' OrElse short-circuits, so the password prompt appears only when both _posGecici and PcId
        ' are non-zero.
        If _posGecici = 0 OrElse PcId = 0 OrElse Not KontrolEkSifreYetkisiVarmi(Yetki.EskiFisiEkranaAlma, "ESKI_FISI_EKRANA_ALMA") Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        ' A non-zero Z number means the receipt is already in a Z report, so a second, stricter
        ' right is also required.
        If _zno <> 0 Then
            If Not KontrolEkSifreYetkisiVarmi(Yetki.EskiZdekiBelgeyiEkranaAlma, "ESKI_Z_DEKI_BELGEYI_EKRANA_ALMA") Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Z_RAPORU_ALINMIS_FISI_DEGISTIREMEZSIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Exit Sub
            End If
        End If

        Using Frm As New SorMesajciFrm()
            Frm.MesajMetni = "FISI_EKRANA_ALIRSANIZ"

            Frm.ShowDialog()

            If Frm.DialogResult = DialogResult.OK Then
                Try
                    ' The button is disabled to block repeated clicks; Finally turns it back on
                    ' even after an Exit Sub.
                    FisiEkranaAl.Enabled = False
                    Dim paramHs As New Hashtable From {{"FIS_TARIHI", _tarih}, {"POS_GECICI", _posGecici}, {"PC_ID", PcId}, {"LOKASYON", _lokasyon}, {"CARI", _cari}}
                    Dim fis = DblServer.GetLong("POS_FIS_NO_VER_FISIZ", paramHs)
                    ' Nothing is deleted unless the server returns a positive receipt number.
                    If fis > 0 Then
                        paramHs.Clear()
                        paramHs.Add("FIS", fis)
                        paramHs.Add("KULLANICI", Kullanici)
                        paramHs.Add("PC_ID", PcId)
                        ' The server copy is deleted first, and the check must return 0. Local
                        ' deletion runs only after the server step succeeds, so a failure stops
                        ' before any local data changes.
                        If Not DblServer.SaveRow("POS_FIS_SIL", paramHs) OrElse (DblServer.GetLong("POS_FIS_SILKONTROL", paramHs) <> 0) Then
                            Exit Sub
                        End If

                        If Not DblLocal.SaveRow("POS_FIS_SIL", paramHs) OrElse (DblLocal.GetLong("POS_FIS_SILKONTROL", paramHs) <> 0) Then
                            Exit Sub
                        End If

                        If Not DblLocal.SaveRow("POS_FIS_TAHSILAT_SIL", New Hashtable From {{"ID", _posGecici}}) Then
                            Exit Sub
                        End If

                        ' The POS screen is reset, pointed at this temporary record and shown
                        ' modally; this form closes only after it returns.
                        Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "")
                        Pos_ekrani.Id = _posGecici
                        Pos_ekrani.ShowDialog()
                        Me.Close()

                    End If
                Finally
                    FisiEkranaAl.Enabled = True
                End Try

            End If
        End Using

    End Sub

    Private Sub FisIcerigi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape reaches the form because KeyPreview is set on load, and it closes the form
        ' through the Kapat button.
        If e.KeyCode = Keys.Escape Then
            Kapat.PerformClick()
        End If
    End Sub
End Class
