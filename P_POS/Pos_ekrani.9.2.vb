' Reacts to text typed into the Aranan box by matching exact, fixed entry codes. One code turns
' layout editing on. The same code without the trailing dot turns it off, saves the dock layout
' and closes the form. A family of suffixed codes opens the CihazTanimi form preset to a cash
' register brand. The file also swaps long scanned input for an embedded barcode, and caps the
' entries in urunlerPanel when neither licence flag is set.
Imports DevExpress.XtraEditors
Imports Extensions.Extensions
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


    Private Sub ARANAN_TextChanged(sender As Object, e As EventArgs) Handles Aranan.TextChanged
        If Aranan.Text.ExNotEmpty Then
            ' Each check compares the trimmed text for exact equality, so the action fires as soon
            ' as the whole code is present, without pressing Enter.
            If Aranan.Text.Trim = "880203033." Then
                _duzenlemeModunaGecildi = True
                Sabitler.IsDizayn = True
                DuzenlemeModu(True)
            ElseIf Aranan.Text.Trim = "880203033" Then
                ' Leaving design mode only happens if this form entered it earlier; otherwise the
                ' undotted code does nothing.
                If _duzenlemeModunaGecildi Then
                    _duzenlemeModunaGecildi = False
                    Sabitler.IsDizayn = False
                    DuzenlemeModu(False)
                    ' The layout is written to ekran.xml in the startup folder before the flags
                    ' are used. YenimiAcildi is set before Me.Close, so it is already true while
                    ' the form closes.
                    DockManager.SaveLayoutToXml(Application.StartupPath & "\ekran.xml")
                    YenimiAcildi = True
                    Me.Close()
                End If
            Else
                ' Each suffix sets both the brand enum and the label text on CihazTanimi before
                ' showing it, and the label need not match the suffix. A suffix that matches none
                ' of these leaves everything unchanged.
                If Aranan.Text.Trim = "9002032077-VERA" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Vera
                    CihazTanimi.YAZARKASA_MARKASI.Text = "VERA".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-HUGIN" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Hugin
                    CihazTanimi.YAZARKASA_MARKASI.Text = "HUGIN".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-MX" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Mx
                    CihazTanimi.YAZARKASA_MARKASI.Text = "MX 915".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-ING" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Sybeno
                    CihazTanimi.YAZARKASA_MARKASI.Text = "SYBENO".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-OMNI" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Omni
                    CihazTanimi.YAZARKASA_MARKASI.Text = "OMNI".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-AZER" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Azer
                    CihazTanimi.YAZARKASA_MARKASI.Text = "AZER".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-PELNOVAN" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Pelnovan
                    CihazTanimi.YAZARKASA_MARKASI.Text = "PELNOVAN".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-PROFILO" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Profilo
                    CihazTanimi.YAZARKASA_MARKASI.Text = "PROFILO".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-INPOS" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Inpos
                    CihazTanimi.YAZARKASA_MARKASI.Text = "INPOS".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-V2ING" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.SybenoV2
                    CihazTanimi.YAZARKASA_MARKASI.Text = "SYBENOV2".ToString
                    CihazTanimi.Show()
                ElseIf Aranan.Text.Trim = "9002032077-QUADANEX" Then
                    CihazTanimi.YazarkasaMarkasi = YazarKasaUtil.Markalar.Quadanex
                    CihazTanimi.YAZARKASA_MARKASI.Text = "QUADANEX".ToString
                    CihazTanimi.Show()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Input shorter than 27 characters comes back untouched. Longer input is parsed, and t.Barkod
    ''' is returned only when IsTarim is true and the barcode is non-empty; otherwise the original
    ''' string comes back.
    ''' </summary>
    Private Function GetTarimBarkod(gelen As String) As String
        If gelen.Length >= 27 Then
            Dim t As New Utility.TarimBarkodu(gelen, False)
            If Not IsNothing(t) AndAlso t.IsTarim AndAlso t.Barkod.ExNotEmpty Then
                Return t.Barkod
            End If
        End If
        Return gelen
    End Function

    Private Function LisansYokVeUrunSayisi3UAsti() As Boolean
        ' The cap applies only when Sabitler.R and Sabitler.P are both false; if either is set,
        ' the function returns False.
        If Not Sabitler.R AndAlso Not Sabitler.P Then
            ' With 3 controls already in the panel, a restricted message is shown at the top and
            ' True is returned so the caller can stop. With 2 controls, False is returned.
            If urunlerPanel.Controls.Count >= 3 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "LISANS_ALMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return True
            End If
        End If
        Return False
    End Function

End Class
