Partial Public Class FisIcerigi
    Private ReadOnly _posGecici As Long
    Private ReadOnly _lokasyon As Long
    Private ReadOnly _tarih As Date
    ''' <summary>
    ''' Defaults to True but the constructor always overwrites it with the caller's value; the
    ''' form's Load handler uses it to decide whether the reopen button is enabled.
    ''' </summary>
    Private ReadOnly _fisiEkranaAlma As Boolean = True
    Private ReadOnly _cari As Long
    ''' <summary>
    ''' Zero means the receipt has no Z number; any other value makes reopening require a second,
    ''' separate permission.
    ''' </summary>
    Private ReadOnly _zno As Integer
    Private ReadOnly _masaId As Long

    Sub New(posGecici As Long, lokasyon As Long, tarih As Date, cari As Long, fisiEkranaAlma As Boolean, zno As Integer)
        _posGecici = posGecici
        _lokasyon = lokasyon
        _tarih = tarih
        _cari = cari
        _fisiEkranaAlma = fisiEkranaAlma
        _zno = zno
        ' Reads the table id once from the local temporary-sale row; ISNULL turns an empty table
        ' column into 0, and the id is later written to every permission log entry.
        _masaId = Sabitler.DblLocal.GetLong($"SELECT ISNULL(MASA,0) AS MASA FROM POS_GECICI WHERE ID={posGecici}")

        ' Bu çağrı, tasarımcı tarafından gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra başlangıç kodunuzu ekleyin.
        Me.KeyPreview = True

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        Me.Close()
    End Sub


    Private Sub FisIcerigi_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Sabitler.Dil.Change(Me)
        ' By De Morgan the button stays enabled only when e-receipts are off, the caller allowed
        ' reopening, and the configured register brand is not a cash register.
        If Not (Not FactoryFatura.GetInstance.Gonderici.EFis AndAlso _fisiEkranaAlma) OrElse YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
            FisiEkranaAl.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the user already holds the permission or someone passes the password
    ''' dialog, whose user id then replaces the current user in the log. The log entry is written on
    ''' every call, granted or refused.
    ''' </summary>
    Private Function KontrolEkSifreYetkisiVarmi(ByVal yetkiVarmi As Boolean, ByVal yetkiSorusu As String) As Boolean

        Dim kullanici As Long = Sabitler.Kullanici

        If yetkiVarmi = False Then

            Using frm As New SifreSorFrm

                frm.SorulanYetki = yetkiSorusu
                frm.PosGecici = _posGecici
                frm.ShowDialog()

                ' A non-blank name from the dialog counts as a successful password; an empty name
                ' leaves the permission refused.
                If String.IsNullOrWhiteSpace(frm.Ad) = False Then
                    kullanici = frm.Id
                    yetkiVarmi = True
                End If

            End Using

        End If

        Sabitler.KaydetPosYetkiIslemleri(_posGecici, _masaId, False, yetkiSorusu, kullanici, "Fişi ekrana alma", "")

        Return yetkiVarmi

    End Function

    Private Sub FisiEkranaAl_Click(sender As Object, e As EventArgs) Handles FisiEkranaAl.Click

        ' Short-circuiting means no password dialog or log entry happens unless both the sale id
        ' and PC id are non-zero.
        If _posGecici <> 0 AndAlso Sabitler.PcId <> 0 AndAlso KontrolEkSifreYetkisiVarmi(Sabitler.Yetki.EskiFisiEkranaAlma, "ESKI_FISI_EKRANA_ALMA") Then

            ' Each check prompts and logs on its own, so a supervisor may be asked twice for a
            ' receipt with a Z number.
            If _zno = 0 OrElse KontrolEkSifreYetkisiVarmi(Sabitler.Yetki.EskiZdekiBelgeyiEkranaAlma, "ESKI_Z_DEKI_BELGEYI_EKRANA_ALMA") Then

                Using soruFrm As New SorMesajciFrm
                    soruFrm.MesajMetni = "FISI_EKRANA_ALIRSANIZ"
                    soruFrm.ShowDialog()

                    If soruFrm.DialogResult = DialogResult.OK Then

                        Try

                            ' Disabled while the database steps run so a second click cannot start
                            ' another cancellation; the Finally re-enables it on every exit,
                            ' exceptions included.
                            FisiEkranaAl.Enabled = False
                            Dim hs = New Hashtable() From {{"FIS_TARIHI", _tarih}, {"POS_GECICI", _posGecici}, {"PC_ID", Sabitler.PcId}, {"LOKASYON", _lokasyon}, {"CARI", _cari}}
                            ' The server procedure maps the temporary sale to a receipt number;
                            ' zero or less ends the click silently.
                            Dim fisNo As Long = Sabitler.DblServer.GetLong("POS_FIS_NO_VER_FISIZ", hs)

                            If fisNo > 0 Then

                                ' The same table feeds the delete and the delete-check on both
                                ' databases, so its keys must suit all four procedures.
                                hs.Clear()
                                hs.Add("FIS", fisNo)
                                hs.Add("KULLANICI", Sabitler.Kullanici)
                                hs.Add("PC_ID", Sabitler.PcId)

                                ' Server first, then local: each delete must succeed and its check
                                ' must return 0 before the next step runs, so a failure leaves
                                ' later steps, including payment removal, undone.
                                If Sabitler.DblServer.SaveRow("POS_FIS_SIL", hs) Then

                                    If Sabitler.DblServer.GetLong("POS_FIS_SILKONTROL", hs) = 0 Then

                                        Try

                                            If Sabitler.DblLocal.SaveRow("POS_FIS_SIL", hs) Then

                                                If Sabitler.DblLocal.GetLong("POS_FIS_SILKONTROL", hs) = 0 Then

                                                    If Sabitler.DblLocal.SaveRow("POS_FIS_TAHSILAT_SIL", New Hashtable() From {{"ID", _posGecici}}) Then

                                                        ' The sales screen is reset, pointed at this sale
                                                        ' and shown modally; this window closes only after
                                                        ' that screen returns.
                                                        Pos_ekrani.Yeni(Nothing, 0L, 0L, -1, "", "", False)
                                                        Pos_ekrani.Id = _posGecici
                                                        Pos_ekrani.ShowDialog()
                                                        Me.Close()

                                                    End If

                                                End If

                                            End If

                                        Finally


                                        End Try

                                    End If

                                End If

                            End If

                        Finally
                            FisiEkranaAl.Enabled = True
                        End Try

                    End If

                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Z_RAPORU_ALINMIS_FISI_DEGISTIREMEZSIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Escape goes through the close button's click, so both paths close the window the same way.
    ''' </summary>
    Private Sub FisIcerigi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                Kapat.PerformClick()
        End Select

    End Sub

End Class
