Imports Extensions

''' <summary>
''' Asks for a serial number and closes with OK only when SERI_NO_KONTROL accepts it; otherwise it
''' writes the reason into DRM and reselects the text for another try. The caller passes the voucher
''' flag and an optional starting serial to the constructor, and sets Id and CariId before showing
''' the form, because the checks read them. A preset serial is checked as soon as the form loads, so
''' a valid one can close the dialog with no input. Enter in the text box, the SEC button and the
''' load path all run SecEvent, while VAZGEC cancels.
''' </summary>
Partial Public Class SeriNoSorFrm

    ''' <summary>
    ''' Stock record id used by both the stock-on-hand query and the last-document query.
    ''' </summary>
    Public Id As Long
    Public CariId As Long
    ''' <summary>
    ''' Chooses the rule SERI_NO_KONTROL applies. False checks stock at this location, and True
    ''' checks the serial's last document with CariId.
    ''' </summary>
    Private _geciciBelgeTipiGiderPusulasimi As Boolean
    Public Sub New(ByVal geciciBelgeTipiGiderPusulasimi As Boolean, ByVal serino As String)
        _geciciBelgeTipiGiderPusulasimi = geciciBelgeTipiGiderPusulasimi
        '  Bu arn ada tasarmc tarafndan gerekli ilem yaplr.
        InitializeComponent()
        ' Set after InitializeComponent because the text box exists only from then on. A non-empty
        ' value triggers validation in Me_Load.
        SERI_NO.Text = serino
        '  InitializeComponent() arsndan sonra her hangi bir ilem ekleyin.
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        Sabitler.SetLocationProductListTop(Me)
        SesVerEnt.GetInstance.SesVerDing()
        Dil.Change(Me)

        ' If the caller supplied a serial, it is validated at once, and on success DialogResult OK
        ' closes the dialog before the user types anything.
        If SERI_NO.Text.ExNotEmpty Then
            SecEvent()
        End If

    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        SecEvent()
    End Sub
    ''' <summary>
    ''' Sets DialogResult only on success. On failure the form stays open with the message left in
    ''' DRM.
    ''' </summary>
    Private Sub SecEvent()
        If SERI_NO_KONTROL() Then
            DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub
    ''' <summary>
    ''' Closes the on-screen keyboard opened by klavye, however the dialog ends.
    ''' </summary>
    Private Sub SERI_NO_SOR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub CEK_NO_KeyDown(sender As Object, e As KeyEventArgs) Handles SERI_NO.KeyDown
        ' Enter goes through SEC.PerformClick, so typing and clicking follow the same validation
        ' path.
        If e.KeyCode = Keys.Enter Then
            SEC.PerformClick()
        End If
    End Sub

    Private Sub HEDIYE_CEKI_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Returns the caret to the serial box each time the dialog is activated again.
        SERI_NO.Focus()
    End Sub

    Private Function SERI_NO_KONTROL() As Boolean
        ' Blank or whitespace input is refused silently, with no message in DRM.
        If String.IsNullOrWhiteSpace(SERI_NO.Text) Then Return False

        Dim TABLO As DATATABLE = Nothing
        Dim SQL_CUMLE As String

        Dim SERINO_TIP As Integer = -1 '/*OZET      0      BIR SERI NIN FAKTURADAKI TRANSFER HAREKETLERININ TAMAMINI KONTROL EDER
        '/*DETAY     1      BIR SERI NIN FAKTURADAKI ILK HAREKETININ SATIS OLDUGU DURUMU KONTROL EDER (SATIS FATURATIPI=1 )  (LISTEDEKI SERI NO LAR BU PARAMETRE ILE ELDE EDILECEKTIR)
        '/*FAT_TIP     11      ALIS FATURASI ICIN, BIR SERI NIN FAKTURADAKI ALIS/GIRIS (FATURALI ALIS, FATURALI GIRIS,...) DISINDA OLAN TRANSFER HAREKETLERIDIR
        '<OZET, DETAY, FAT_TIP>

        Const IHRACAT_IADESI As Integer = 2
        Const CARIYE_SATIS As Integer = 20
        Const CARIYE_ALIS As Integer = 1
        Const SATISIADE As Integer = 6
        Const ALISIADE As Integer = 19

        Const FATURASIZ_ALIS As Integer = 11
        Const FATURASIZ_GIRIS As Integer = 36
        Const FATURASIZ_SATIS As Integer = 35

        '-- KULDIRMA IADELerinde kancada seri no aranp bulunamazsa formu gosterecegiz 
        Dim SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR As Integer = 1
        Dim FISTURU As Integer
        ' For expense vouchers the check moves from stock on hand to the serial's last document
        ' with this customer. A value of 1 selects the stock check and -1 the customer check.
        If _geciciBelgeTipiGiderPusulasimi Then SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = -1

        '-- Bu serino Byle bi fis ile eklenmis ve kullanilmis. iptal irsaliye kaynagi ile uretilen pfdan olursa pos hareketi silinir ve seri no yeniden bu sxrm kullanilabilir olur. 
        If DblLocal.HasResult(
                      "SELECT TOP 1 PGD.SERI_NO 
                      FROM  POS_GECICI AS PG INNER JOIN POS_GECICI_DETAY AS PGD ON PG.ID=PGD.POS_GECICI 
                      WHERE PG.ANA_DATAYA_ISLENDI =0 AND  PGD.SERI_NO='" & SERI_NO.Text.Trim.Replace("'", "''") & "'").Value Then

            ' Reached when a receipt not yet posted to main data (ANA_DATAYA_ISLENDI = 0) already
            ' holds this serial. This duplicate check runs before the stock or customer check for
            ' both voucher types.
            DRM.Text = Dil.Cevir("BELGEDE_BU_SERINO_ZATEN_KULLANILMIS", False)
            SERI_NO.Focus()
            SERI_NO.SelectAll()
            Return False
        End If

        If SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = -1 Then
            Dim REC_PRM As New HashTable
            REC_PRM.Add("STOK", Id)
            REC_PRM.Add("SERINO", SERI_NO.Text.Trim)
            REC_PRM.Add("CARI", CariId)

            ' Loaded only for vouchers. It gives the type of the last document that moved this
            ' serial for Id and CariId, and FISTURU stays 0 when no row comes back.
            TABLO = DblLocal.GetDataTable("SERINO_NUN_SON_FIS_TURU", REC_PRM).Value
            If Not IsNothing(TABLO) AndAlso TABLO.Rows.Count > 0 Then
                FISTURU = CInt_(TABLO.Rows(0)("FIS_TURU"), 0)
            End If
        End If

        If SERINO_TIP = -1 Then
            If SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = 1 Then
                ' On the stock path the serial is accepted only if SERI_NO_ELDEMI returns a row
                ' for this stock at the current Lokasyon.
                SQL_CUMLE = "EXEC SERI_NO_ELDEMI @STOK =" & Id & ",@LOKASYON =" & Lokasyon & ",@SERI_NO = '" & SERI_NO.Text.Trim.Replace("'", "''") & "'"
                If Not DblLocal.HasResult(SQL_CUMLE).Value Then
                    DRM.Text = Dil.Cevir("SERINO_STOKLARDA_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If

            ElseIf SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = -1 Then

                ' On the voucher path a serial with no document for this customer is refused, and
                ' otherwise the last document type must be one of the six listed. For example,
                ' type 20 (CARIYE_SATIS) passes, while 1 (CARIYE_ALIS) or a missing FIS_TURU read
                ' as 0 gets the same refusal.
                If IsNothing(TABLO) OrElse TABLO.Rows.Count = 0 Then
                    DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                ElseIf Not FISTURU = IHRACAT_IADESI And Not FISTURU = SATISIADE And Not FISTURU = CARIYE_SATIS And
               Not FISTURU = FATURASIZ_ALIS And Not FISTURU = FATURASIZ_SATIS And Not FISTURU = FATURASIZ_GIRIS Then
                    DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            End If

        ElseIf SERINO_TIP = 1 Then
            If SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = 1 Then
                SQL_CUMLE = "EXEC SERNO_VARMI @STOK =" & Id & ",@SERI_NO = '" & SERI_NO.Text.Trim.Replace("'", "''") & "'"
                If DblLocal.HasResult(SQL_CUMLE).Value Then
                    DRM.Text = Dil.Cevir("SERINO_STOKLARDA_VAR", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            ElseIf SERI_NOSU_KONT_EKLENT_EDLCEK_FORMNU_GSTR = -1 Then

                If IsNothing(TABLO) OrElse TABLO.Rows.Count = 0 Then
                    DRM.Text = Dil.Cevir("CARIYE_IADE_EDILE_BILIR_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If

                If Not FISTURU = CARIYE_ALIS And Not FISTURU = ALISIADE Then
                    DRM.Text = Dil.Cevir("CARIYE_ALINMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            End If

        End If


        ' Reached only when every applicable check has passed, and SecEvent then closes the dialog
        ' with OK.
        Return True


    End Function

End Class
