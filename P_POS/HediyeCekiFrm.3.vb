' Lets a cashier apply a gift voucher to the current sale by number. SEC looks the voucher up with
' a stored procedure and checks, in order, that it exists, has not expired and is not already on
' the sale. It then builds a Tahsilat from either a fixed amount or a percentage of Kalan, and
' closes with OK. The caller sets Kalan before showing the form and reads Tahsilatlar afterwards.
' A separate button removes every voucher collection from the current sale and refreshes its
' totals.
Imports IntegrationCore

Public Class HediyeCekiFrm
    ''' <summary>
    ''' Remaining amount of the sale, set by the caller. Fixed vouchers are checked against it and
    ''' percentage vouchers are computed from it, so at the default of zero any fixed voucher with a
    ''' positive amount is refused.
    ''' </summary>
    Public Kalan As Decimal = 0
    ''' <summary>
    ''' Collections handed back to the caller; emptied on cancel or when vouchers are removed.
    ''' </summary>
    Public Tahsilatlar As New List(Of Tahsilat)

    Private Sub HEDIYE_CEKI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLocation(Me)
        Dil.Change(Me)
        ' Lets the form's KeyDown see Escape even while the number box has focus.
        Me.KeyPreview = True
    End Sub

    Private Sub SEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEC.Click
        Try
            If Not CEK_NO.Text.Trim = "" Then
                DRM.Text = ""

                Try
                    ' Single quotes are doubled so the typed number stays inside the SQL string
                    ' literal.
                    Using Dt As DataTable = DblLocal.GetDataTable("EXEC POS_HEDIYE_CEKI_ARA @CEKNO='" & CEK_NO.Text.Trim.Replace("'", "''") & "'")
                        If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                            If CDate_(Dt.Rows(0).Item("SON_KULLANMA_TARIHI")) >= CDate_(Date.Now) Then
                                If Not Pos_ekrani.Toplamlar.IsThereHediyeCeki(Clng_(Dt.Rows(0).Item("ID"), 0)) Then
                                    ' A missing YUZDE value counts as False, so the voucher is
                                    ' treated as a fixed amount.
                                    If Not CBool_(Dt.Rows(0).Item("YUZDE"), False) Then
                                        ' Fixed-amount voucher: accepted only when the remaining
                                        ' total is at least its amount, so a voucher equal to the
                                        ' total is accepted.
                                        If Kalan >= CDec_(Dt.Rows(0).Item("TUTAR"), 0) Then
                                            Dim Item As New Tahsilat With {.Id = 0, .KartId = 0, .Ad = Dil.Cevir("HEDIYE_CEKI", False), .DovizAdAlacak = 1, .KurAlacak = 1, .DovizAdBorc = 1, .KurBorc = 1, .Alacak = 0, .Borc = 0, .Indirim = 0, .HediyeCekiTutar = CDec_(Dt.Rows(0).Item("TUTAR"), 0), .HediyeCekiId = Clng_(Dt.Rows(0).Item("ID"), 0)}
                                            Tahsilatlar.Add(Item)
                                            ' Setting DialogResult on a modal form closes it and
                                            ' returns OK to the caller.
                                            DialogResult = DialogResult.OK

                                        Else
                                            DRM.Text = Dil.Cevir("CEK_TUTARI_FISTOPLAMINDAN_BUYUK", False)
                                        End If
                                    Else
                                        ' Percentage voucher: TUTAR is a percent of Kalan, for
                                        ' example Kalan 250 and TUTAR 10 give 25 before YuvarlaAlt
                                        ' rounds it.
                                        Dim Item As New Tahsilat With {.Id = 0, .KartId = 0, .Ad = Dil.Cevir("HEDIYE_CEKI", False), .DovizAdAlacak = 1, .KurAlacak = 1, .DovizAdBorc = 1, .KurBorc = 1, .Alacak = 0, .Borc = 0, .Indirim = 0, .HediyeCekiTutar = YuvarlaAlt(Kalan / 100 * CDec_(Dt.Rows(0).Item("TUTAR"), 0)), .HediyeCekiId = Clng_(Dt.Rows(0).Item("ID"), 0)}
                                        Tahsilatlar.Add(Item)
                                        DialogResult = DialogResult.OK
                                    End If
                                Else
                                    DRM.Text = Dil.Cevir("BU_CEK_KULLANILDI", False)
                                End If
                            Else
                                DRM.Text = Dil.Cevir("CEKIN_SON_KULLANIM_TARIHI_GECMIS", False) & " " & CDate_(Dt.Rows(0).Item("SON_KULLANMA_TARIHI")).ToShortDateString
                            End If
                        Else
                            DRM.Text = Dil.Cevir("CEK_NO_BULUNAMADI", False)
                        End If
                    End Using

                Catch ex As Exception
                    ' Lookup or conversion errors are shown in the message label instead of being
                    ' raised.
                    DRM.Text = ex.Message
                End Try

            Else
                DRM.Text = Dil.Cevir("CEK_NO_GIRINIZ", False)
            End If
        Finally
            ' Runs on every outcome so the next number typed replaces the current one.
            CEK_NO.Focus()
            CEK_NO.SelectAll()
        End Try
    End Sub

    Private Sub Klavye_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
        CEK_NO.Focus()
    End Sub

    Private Sub HediyeCeki_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the on-screen keyboard however the form is closed.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
        Tahsilatlar.Clear()
        ' DialogResult is not set here, so a modal caller gets Cancel.
        Me.Close()
    End Sub

    Private Sub HediyeCeki_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub HediyeCekleriniIptalEt_Click(sender As Object, e As EventArgs) Handles HEDIYE_CEKLERINI_IPTAL_ET.Click
        ' ISNULL keeps non-voucher rows; only this sale's rows with a positive voucher ID are
        ' deleted before the totals are reloaded.
        DblLocal.SaveRow("DELETE POS_TAHSILATLAR WHERE POS_GECICI=" & Pos_ekrani.Id & " AND ISNULL(HEDIYE_CEKI_ID ,0) >0", True)
        Tahsilatlar.Clear()
        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(Pos_ekrani.Id)
        Me.Close()
    End Sub

    Private Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs) Handles CEK_NO.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the number box submits the same way as clicking SEC.
            SEC.PerformClick()
        End If
    End Sub

    Private Sub HediyeCeki_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        CEK_NO.Focus()
    End Sub
End Class
