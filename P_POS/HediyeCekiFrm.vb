Imports DevExpress.XtraEditors
Imports Utility
Imports Extensions

''' <summary>
''' Dialog for one gift voucher number. Each attempt either writes a message into DRM and stays
''' open, or sets HediyeCekiTutari and KullanilanHediyeCekiId and closes with OK. The caller reads
''' those fields, and Tahsilatlar, afterwards.
''' </summary>
Partial Public Class HediyeCekiFrm

#Region "Tanımlamalar"
    ''' <summary>
    ''' Amount still due, given by the caller. A percentage voucher is worked out from it, and a
    ''' fixed voucher must not exceed it.
    ''' </summary>
    Private ReadOnly _kalan As Decimal = 0
    ''' <summary>
    ''' Zero means a normal sale: the cancel button is shown and a Tahsilat record is added. Any
    ''' other value hides the cancel button and adds no record.
    ''' </summary>
    Private ReadOnly _hediyeCekiniKullananKartId As Long
    ''' <summary>
    ''' Filled only by TahsilatIsle. It is emptied when the dialog is cancelled or when vouchers are
    ''' cancelled.
    ''' </summary>
    Public Tahsilatlar As List(Of Tahsilat) = New List(Of Tahsilat)()
    Public HediyeCekiTutari As Decimal
    Public KullanilanHediyeCekiId As Long
    ''' <summary>
    ''' Voucher IDs the caller forbids. They are checked only after the voucher has been found, is
    ''' in date and is not already applied to the sale.
    ''' </summary>
    Private _kullanilamayacakHediyeCekleri As List(Of Long)
#End Region

#Region "Formun ilk açılışı"

    Public Sub New(ByVal hediyeCekiniKullananKartId As Long, ByVal kalan As Decimal, ByVal kullanilamayacakHediyeCekleri As List(Of Long))
        ' This call is required by the designer.
        InitializeComponent()
        _kalan = kalan
        _hediyeCekiniKullananKartId = hediyeCekiniKullananKartId
        _kullanilamayacakHediyeCekleri = kullanilamayacakHediyeCekleri
    End Sub

    Private Sub HEDIYE_CEKI_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.KeyPreview = True
        If (_hediyeCekiniKullananKartId = 0) Then
            Sabitler.SetLocationProductListTop(Me)
        Else
            HEDIYE_CEKLERINI_IPTAL_ET.Visible = False
            ' The keyboard button takes over the column left empty by the hidden cancel button.
            anapanel.SetColumnSpan(klavyex, 2)
            Sabitler.SetLocationCenter(Me)
        End If
        Sabitler.Dil.Change(Me)
    End Sub

#End Region

#Region "SEC"

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        SecEvent()
    End Sub

    ''' <summary>
    ''' Both the SEC button and the Enter key come here. Payment records are built only when no card
    ''' id greater than zero was given.
    ''' </summary>
    Private Sub SecEvent()
        If _hediyeCekiniKullananKartId > 0 Then
            HediyeCekiileTahsilat(False)
        Else
            HediyeCekiileTahsilat(True)
        End If

    End Sub

#End Region

#Region "Hediye Çeki ile Tahsilat"

    ''' <summary>
    ''' Runs the checks in order: a number was typed, the voucher exists for the customer, it is not
    ''' expired, it is not already applied, and it is not forbidden. Only then is its value worked
    ''' out. Each failed check leaves its message in DRM.
    ''' </summary>
    Private Sub HediyeCekiileTahsilat(ByVal tahsilatlarIslenecek As Boolean)
        Try
            If CEK_NO.Text.ExNotEmpty Then
                DRM.Text = String.Empty
                Try
                    Dim cariid As Long = Pos_ekrani.Carii.Id
                    ' The default customer is sent to the procedure as 0.
                    If cariid = Sabitler.VarsayilanCari Then cariid = 0
                    ' Quotes in the typed number are doubled so it stays one SQL string literal.
                    ' Only the first returned row is read.
                    Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_HEDIYE_CEKI_ARA @CARI=" & cariid & ", @CEKNO='" & CEK_NO.Text.Trim().Replace("'", "''") & "'")
                        If dt.NotNothing() Then
                            ' A voucher is still valid on its expiry day itself.
                            If Sabitler.CDate_(dt.Value.Rows(0)("SON_KULLANMA_TARIHI")) >= Sabitler.CDate_(Date.Now) Then
                                If Not Pos_ekrani.Toplamlar.HasHediyeCeki(Sabitler.Clng_(dt.Value.Rows(0)("ID"), 0L)) Then
                                    If _kullanilamayacakHediyeCekleri.ExNotEmptyList Then
                                        If _kullanilamayacakHediyeCekleri.Contains(Sabitler.Clng_(dt.Value.Rows(0)("ID"), 0L)) Then
                                            DRM.Text = Sabitler.Dil.Cevir("BU_CEK_KULLANILDI", False)
                                            Exit Sub
                                        End If
                                    End If

                                    If Sabitler.CBool_(dt.Value.Rows(0)("YUZDE"), False) = False Then
                                        HediyeCekiTutari = Sabitler.CDec_(dt.Value.Rows(0)("TUTAR"), Decimal.Zero)
                                        ' Fixed value. The amount due must be at least the
                                        ' voucher's, for a sale and for a card. With 50 due, a 50
                                        ' voucher is accepted and a 60 voucher is refused.
                                        If _kalan >= HediyeCekiTutari Then ' tahsil edilecek tutardan büyük olması yeterli
                                            KullanilanHediyeCekiId = Sabitler.CLng_(dt.Value.Rows(0)("ID"), 0L)
                                            If tahsilatlarIslenecek Then ' kart kullandırılırken, tahsilatlar işlenmesin, kart kullandırılsın
                                                TahsilatIsle()
                                            End If
                                            ' On a modal dialog, setting the result closes the
                                            ' form with OK.
                                            Me.DialogResult = DialogResult.OK
                                            Exit Sub
                                        Else
                                            ' The voucher amount is shown with YuvarlamasayisiAlt
                                            ' decimal places before the message.
                                            DRM.Text = HediyeCekiTutari.ToString($"F{Sabitler.YuvarlamasayisiAlt}") & " " & Sabitler.Dil.Cevir("CEK_TUTARI_FISTOPLAMINDAN_BUYUK", False)
                                        End If
                                    Else
                                        ' Percentage voucher: with 80 due and a TUTAR of 25, the
                                        ' value is 80 / 100 × 25 = 20, then rounded by Yuvarla. No
                                        ' ceiling check is made on this branch.
                                        HediyeCekiTutari = (_kalan / Decimal.Parse(100)) * Sabitler.CDec_(dt.Value.Rows(0)("TUTAR"), Decimal.Zero)
                                        HediyeCekiTutari = Sabitler.Yuvarla(HediyeCekiTutari)
                                        KullanilanHediyeCekiId = Sabitler.CLng_(dt.Value.Rows(0)("ID"), 0L)
                                        If tahsilatlarIslenecek Then ' kart kullandırılırken, tahsilatlar işlenmesin, kart kullandırılsın
                                            TahsilatIsle()
                                        End If
                                        Me.DialogResult = DialogResult.OK
                                        Exit Sub
                                    End If
                                Else
                                    DRM.Text = Sabitler.Dil.Cevir("BU_CEK_KULLANILDI", False)
                                End If
                            Else
                                DRM.Text = Sabitler.Dil.Cevir("CEKIN_SON_KULLANIM_TARIHI_GECMIS", False) + " " + Sabitler.CDate_(dt.Value.Rows(0)("SON_KULLANMA_TARIHI")).ToShortDateString
                            End If
                        Else
                            DRM.Text = Sabitler.Dil.Cevir("CEK_NO_BULUNAMADI", False)
                        End If
                    End Using
                Catch ex As Exception
                    DRM.Text = Sabitler.Dil.Cevir("CEK_NO_BULUNAMADI", False) & " " & ex.Message
                End Try
            Else
                DRM.Text = Sabitler.Dil.Cevir("CEK_NO_GIRINIZ", False)
            End If
        Finally
            ' The Finally block runs on every outcome, even after Exit Sub. It puts the cursor
            ' back in the box and selects the text, so the next number types over it.
            CEK_NO.Focus()
            CEK_NO.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a payment with zero credit, debit and discount and all exchange rates set to 1. It
    ''' carries only the voucher's amount and id. KartId is always 0 here, because it is only called
    ''' when no card id greater than zero was given.
    ''' </summary>
    Private Sub TahsilatIsle()
        Dim tahsilatKaydi =
                New Tahsilat With
                    {
                        .Id = 0,
                        .KartId = _hediyeCekiniKullananKartId,
                        .Ad = Sabitler.Dil.Cevir("HEDIYE_CEKI", False),
                        .DovizAdAlacak = 1,
                        .KurAlacak = 1,
                        .DovizAdBorc = 1,
                        .KurBorc = 1,
                        .Alacak = 0,
                        .Borc = 0,
                        .Indirim = 0,
                        .HediyeCekiTutar = HediyeCekiTutari,
                        .HediyeCekiId = KullanilanHediyeCekiId
                    }
        Tahsilatlar.Add(tahsilatKaydi)
    End Sub

    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavyex.Click
        ' Opens the on-screen keyboard with an argument that includes this form's name, then gives
        ' focus back to the number box.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        CEK_NO.Focus()
    End Sub

    Private Sub HediyeCeki_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The keyboard process is closed however the dialog ends.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Cancelling leaves no payments for the caller. The form closes without OK.
        Tahsilatlar.Clear()
        Me.Close()
    End Sub

    Private Sub HediyeCeki_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub HediyeCekleriniIptalEt_Click(sender As Object, e As EventArgs) Handles HEDIYE_CEKLERINI_IPTAL_ET.Click
        ' Removes from the database every payment with a voucher id for the current temporary
        ' sale. The totals are refreshed after the delete so they leave those payments out.
        Sabitler.DblLocal.SaveRow("DELETE POS_TAHSILATLAR WHERE POS_GECICI=" & Pos_ekrani.Id & " AND ISNULL(HEDIYE_CEKI_ID ,0) >0", True)
        Tahsilatlar.Clear()
        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(Pos_ekrani.Id)
        Me.Close()
    End Sub

    Private Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs) Handles CEK_NO.KeyDown
        If e.KeyCode = Keys.Enter Then
            SecEvent()
        End If
    End Sub

    Private Sub HediyeCeki_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Runs each time the form is activated again, for example after the on-screen keyboard is
        ' used.
        CEK_NO.Focus()
    End Sub

#End Region
End Class
