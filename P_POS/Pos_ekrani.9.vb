Imports Extensions
Imports Utility

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every text change, so a command fires the moment the trimmed box text equals one of
    ''' the fixed strings exactly. Partial input matches nothing, and empty text skips every check.
    ''' </summary>
    Private Sub ARANAN_TextChanged(sender As Object, e As EventArgs) Handles Aranan.TextChanged

        If Aranan.Text.ExNotEmpty Then

            ' The string with the trailing dot turns design mode on in both the form's flag and
            ' Sabitler.IsDizayn, so the later undotted string can tell that design mode was
            ' entered here.
            If Aranan.Text.Trim = "880203033." Then
                _duzenlemeModunaGecildi = True
                Sabitler.IsDizayn = True

                DuzenlemeModu(True)
            ElseIf Aranan.Text.Trim = "880203033" Then

                ' Leaving design mode works only after it was entered on this form; otherwise the
                ' undotted string does nothing. The layout is saved before Close, and YenimiAcildi
                ' is set True so the next MeLoad takes its full layout-building path.
                If _duzenlemeModunaGecildi Then
                    _duzenlemeModunaGecildi = False
                    Sabitler.IsDizayn = False
                    DuzenlemeModu(False)
                    DockManager.SaveLayoutToXml(Application.StartupPath & "\ekran.xml")
                    YenimiAcildi = True
                    Close()
                End If
            ElseIf Aranan.Text.Trim = "9002032077-VERA" Then
                ' Each device string sets the register brand enum and its display label on
                ' CihazTanimi, then shows that form. The label does not always match the string's
                ' suffix: "-ING" selects SYBENO and "-MX" shows "MX 915".
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Vera
                CihazTanimi.YAZARKASA_MARKASI.Text = "VERA"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-HUGIN" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Hugin
                CihazTanimi.YAZARKASA_MARKASI.Text = "HUGIN"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-BEKO" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Beko
                CihazTanimi.YAZARKASA_MARKASI.Text = "BEKO"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-MX" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Mx
                CihazTanimi.YAZARKASA_MARKASI.Text = "MX 915"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-ING" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.SYBENO
                CihazTanimi.YAZARKASA_MARKASI.Text = "SYBENO"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-OMNI" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Omni
                CihazTanimi.YAZARKASA_MARKASI.Text = "OMNI"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-AZER" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Azer
                CihazTanimi.YAZARKASA_MARKASI.Text = "AZER"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-PELNOVAN" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Pelnovan
                CihazTanimi.YAZARKASA_MARKASI.Text = "PELNOVAN"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-PROFILO" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Profilo
                CihazTanimi.YAZARKASA_MARKASI.Text = "PROFILO"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-INPOS" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Inpos
                CihazTanimi.YAZARKASA_MARKASI.Text = "INPOS"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-V2ING" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.SybenoV2
                CihazTanimi.YAZARKASA_MARKASI.Text = "SYBENOV2"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-QUADANEX" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Quadanex
                CihazTanimi.YAZARKASA_MARKASI.Text = "QUADANEX"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-NBA" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.AzerNba
                CihazTanimi.YAZARKASA_MARKASI.Text = "NBA"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-S1HUGIN" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.HuginS1
                CihazTanimi.YAZARKASA_MARKASI.Text = "HUGIN S1"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-LANDEDOR" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Landedor
                CihazTanimi.YAZARKASA_MARKASI.Text = "LANDEDOR"
                CihazTanimi.Show()
            ElseIf Aranan.Text.Trim = "9002032077-ODEAL" Then
                CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.OdeAl
                CihazTanimi.YAZARKASA_MARKASI.Text = "ODEAL"
                CihazTanimi.Show()
            End If


        End If
    End Sub


    ''' <summary>
    ''' Only inputs longer than 26 characters are parsed as TarimBarkodu. The parsed Barkod is
    ''' returned when IsTarim is set and Barkod is not empty; otherwise the input comes back
    ''' unchanged. Example: a 13-character barcode is returned as it is.
    ''' </summary>
    Private Function GetTarimBarkod(gelen As String) As String
        If gelen.Length > 26 Then
            Dim tb As New TarimBarkodu(gelen, False)
            If Not IsNothing(tb) Then
                If tb.IsTarim AndAlso tb.Barkod.ExNotEmpty Then
                    Return tb.Barkod
                End If
            End If
        End If
        Return gelen
    End Function

    ''' <summary>
    ''' Returns True only when Sabitler.R and Sabitler.P are both False and urunlerPanel already
    ''' holds 3 or more controls, and in that case it first shows a two-second message at the top.
    ''' Any other case returns False with no message. Example: with both flags False, 2 controls
    ''' gives False and 3 gives True.
    ''' </summary>
    Private Function LisansYokVeUrunSayisi3UAsti() As Boolean
        If Not Sabitler.R Then
            If Not Sabitler.P Then
                If urunlerPanel.Controls.Count >= 3 Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "LISANS_ALMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


End Class
