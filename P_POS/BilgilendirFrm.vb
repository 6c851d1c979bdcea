Imports Extensions
Partial Public Class BilgilendirFrm

    ''' <summary>
    ''' Extra text appended under the message on load, on its own line, with both parts run through
    ''' the translator.
    ''' </summary>
    Public EkAcikalama As String = String.Empty
    Public FontMonotype As Boolean = False
    Private _barkod As String = String.Empty
    Property Barkod() As String
        Get
            ' Every read is trimmed, so a scan of " 1234 " still counts as a four-digit entry in
            ' BarkodBulanamadiCheck.
            Return _barkod.Trim
        End Get
        Set(value As String)
            _barkod = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the suggested product only when a four-digit entry matched a valid barcode, so callers
    ''' can check Aranacak after the form closes.
    ''' </summary>
    Public SonDorttenBarkod As BarkodAd

    Private Sub MetinLabek_Click(sender As Object, e As EventArgs) Handles metinLabel.Click
        ' Clicking the message accepts the suggestion; closing from the button, the title or
        ' Escape leaves Aranacak unset.
        If Not IsNothing(SonDorttenBarkod) Then
            SonDorttenBarkod.Aranacak = True
        End If
        Me.Close()
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles KAPAT.Click, baslikLabel.Click, metinLabel.Click
        Me.Close()
    End Sub

    Private Sub BILGILENDIR_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' The caller stops being topmost so this dialog can show above it; FormClosing
            ' restores it.
            CallerManeger.GetInstance.TopMost(False)
            WaitingMessage.BekleyiciMessageClose()
            If FontMonotype Then
                metinLabel.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
            End If

            If EkAcikalama.ExNotEmpty Then
                ' The extra text comes first and the barcode second; the barcode itself is shown
                ' as entered, without translation.
                metinLabel.Text = Sabitler.Dil.Cevir(metinLabel.Text, True) & vbCrLf & Sabitler.Dil.Cevir(EkAcikalama, True)
            End If
            If Barkod.ExNotEmpty Then
                metinLabel.Text = Sabitler.Dil.Cevir(metinLabel.Text, True) & vbCrLf & Barkod
            End If

            SesVerEnt.GetInstance.SesVerDing()
            If String.IsNullOrWhiteSpace(baslikLabel.Text) Then
                baslikLabel.Text = Sabitler.Dil.Cevir("DIKKAT", True)
            End If

            ' Runs after the text is built, so its HTML goes at the end, and the log entry below
            ' includes the diagnosis.
            Call BarkodBulanamadiCheck()
            Me.Height = Sabitler.ScreenH - 1
            If Sabitler.GetLog.LogWrite Then
                Sabitler.GetLog(GetType(BilgilendirFrm).ToString).WriteLog(Sabitler.HtmlToPlainText(baslikLabel.Text & "  -   " & metinLabel.Text, True))
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(BilgilendirFrm).ToString).WriteError(ex) 'LOGLAMA
        Finally
            ' Runs even when loading throws, so the form is still shown.
            Me.Opacity = 95.0
        End Try
    End Sub

    Private Sub BarkodBulanamadiCheck()
        ' An empty barcode adds nothing; any suggestion left from an earlier call is cleared
        ' first.
        If Barkod.ExNotEmpty Then
            SonDorttenBarkod = Nothing
            'AGIZDAN HESAPLASIN ZORLA
            If Barkod.Length = 4 AndAlso IsNumeric(Barkod) Then
                ' For "1234", this looks for 13- or 8-digit barcodes ending in 1234; a match is
                ' offered only if its EAN checksum holds, and then Exit Sub skips the diagnosis.
                SonDorttenBarkod = DataDapper.GetValue(Of BarkodAd)("SELECT BARKOD As Barkod , AD As Ad FROM STOK_BARKOD_AD WHERE (LEN(BARKOD) = 13 OR LEN(BARKOD) = 8) AND BARKOD LIKE '%" & Barkod & "'", False, 120, "LOCAL")
                If Not IsNothing(SonDorttenBarkod) Then
                    If Sabitler.BarkodChecksumEan13(SonDorttenBarkod.Barkod) OrElse
                               Sabitler.BarkodChecksumEan8(SonDorttenBarkod.Barkod) Then
                        metinLabel.Text &= "<br><br><color=Green><size=24>" & Sabitler.Dil.Cevir("BUMU", True)
                        metinLabel.Text &= "<br>" & SonDorttenBarkod.Barkod
                        metinLabel.Text &= "<br>" & SonDorttenBarkod.Ad & "</size></color>"
                        Exit Sub
                    End If
                    SonDorttenBarkod = Nothing
                End If
            End If
            ' The checks run in order (barcode defined, barcode active, item active, price
            ' present), and only the first failing one adds a reason. When every check passes,
            ' only this heading is added.
            metinLabel.Text &= "<br><br>" & Sabitler.Dil.Cevir("KONTROL", True)
            Dim bid As Long = Sabitler.DblLocal.GetLong("SELECT STOK_STOK_BIRIM FROM STOK_BARKOD WHERE BARKOD='" & Barkod.Replace("'", "''") & "'")
            ' A unit id of 0 is taken to mean that the barcode is not defined.
            If bid = 0 Then
                metinLabel.Text &= "<br>" & Sabitler.Dil.Cevir("BARKOD_TANIMSIZ", True)
            Else
                Dim bakti As Boolean = Sabitler.DblLocal.GetBoolean("SELECT AKTIF FROM STOK_BARKOD WHERE BARKOD ='" & Barkod.Replace("'", "''") & "'")
                If Not bakti Then
                    metinLabel.Text &= "<br>" & Sabitler.Dil.Cevir("BARKOD_PASIF", True)
                Else
                    ' The item is found through the barcode's unit, and the item's own active flag
                    ' is checked.
                    Dim stk As Long = Sabitler.DblLocal.GetLong("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=" & bid)
                    Dim stkakti As Boolean = Sabitler.DblLocal.GetBoolean("SELECT AKTIF FROM STOK WHERE ID=" & stk)
                    If Not stkakti Then
                        metinLabel.Text &= "<br>" & Sabitler.Dil.Cevir("STOK_PASIF", True)
                    Else
                        Dim fiyatvar As Boolean? = Sabitler.DblLocal.HasResult("SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_STOK_BIRIM =" & bid)
                        ' Reads .Value directly, so a HasResult that returns no value would throw
                        ' here and fall to the Load handler's Catch.
                        If Not fiyatvar.Value Then
                            metinLabel.Text &= "<br>" & Sabitler.Dil.Cevir("FIYAT_YOK", True)
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub BILGILENDIR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only Escape closes; any other key just plays a sound, so stray scans cannot dismiss the
        ' warning.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        Else
            Call SesVerEnt.GetInstance.SesVer("")
        End If
    End Sub
   

    Private Sub BilgilendirFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CallerManeger.GetInstance.TopMost(True)
    End Sub
End Class
