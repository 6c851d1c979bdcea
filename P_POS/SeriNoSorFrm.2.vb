' Shows a dialog that asks for a serial number and closes with OK only when the number passes
' checks run as local database queries. The constructor stores the gider pusulası flag and
' prefills the text box. Load validates a prefilled value at once. Callers must set Id and CariId
' before showing the form, because the queries use them. Any serial already on an unprocessed
' temporary POS line is rejected. After that, with the flag off, the serial must be in stock at
' Lokasyon; with it on, the customer's last document for that serial must have an accepted type.
Imports Extensions
Imports Newtonsoft.Json.Linq
Public Class SeriNoSorFrm
    Public Id As Long
    Public CariId As Long
    ''' <summary>
    ''' Fixed at construction; True switches MKD to -1 so the check follows the customer-history
    ''' branch instead of the stock branch.
    ''' </summary>
    ReadOnly _geciciBelgeTipiGiderPusulasimi As Boolean
    Public Sub New(geciciBelgeTipiGiderPusulasimi As Boolean, serino As String)
        _geciciBelgeTipiGiderPusulasimi = geciciBelgeTipiGiderPusulasimi
        InitializeComponent()
        SERI_NO.Text = serino
    End Sub
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Sabitler.SetLocationProductListTop(Me)
        SesVerEnt.GetInstance.SesVerDing()
        Sabitler.Dil.Change(Me)
        ' A prefilled serial is checked immediately, so a valid one closes the form with OK before
        ' the user touches anything.
        If SERI_NO.Text.ExNotEmpty Then SecEvent()
    End Sub
    Private Sub VAZGEC_Click() Handles VAZGEC.Click
        ' Setting DialogResult on a modally shown form closes it.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub SEC_Click() Handles SEC.Click
        SecEvent()
    End Sub
    Private Sub SecEvent()
        If SERI_NO_KONTROL() Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub klavye_Click() Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub
    Private Sub SERI_NO_SOR_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ProgramKapat("osk")
    End Sub
    Private Sub CEK_NO_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SERI_NO.KeyDown
        ' Enter goes through the same SecEvent path as the SEC button.
        If e.KeyCode = Keys.Enter Then SEC.PerformClick()
    End Sub
    Private Sub HEDIYE_CEKI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        SERI_NO.Focus()
    End Sub
    ''' <summary>
    ''' Each rejection writes a translated message to DRM, then focuses and selects SERI_NO so the
    ''' user can type over it; True is returned only when no branch rejected.
    ''' </summary>
    Private Function SERI_NO_KONTROL() As Boolean
        If String.IsNullOrWhiteSpace(SERI_NO.Text) Then
            Return False
        End If

        Dim sql As String
        Dim CariHareketleri As DataTable = Nothing
        Dim EverestKasaCashubeAcikmiKapalimi As Integer = -1
        Dim OncekiFisTuru As Integer
        Dim MKD As Integer = 1
        ' MKD is 1 for the normal stock check and -1 when the form was created for a gider
        ' pusulası.
        If _geciciBelgeTipiGiderPusulasimi Then MKD = -1

        ' Single quotes are doubled so the trimmed serial stays one SQL literal. Any row means the
        ' serial is already on a temporary document whose ANA_DATAYA_ISLENDI is still 0.
        Dim SERINO_YOK_GECICIDE = DblLocal.HasResult("SELECT TOP 1 PGD.SERI_NO 
                      FROM  POS_GECICI AS PG INNER JOIN POS_GECICI_DETAY AS PGD ON PG.ID=PGD.POS_GECICI 
                      WHERE PG.ANA_DATAYA_ISLENDI =0 AND  PGD.SERI_NO='" & SERI_NO.Text.Trim.Replace("'", "''") & "'")


        Select Case SERINO_YOK_GECICIDE.Value
            Case True
                DRM.Text = Dil.Cevir("BELGEDE_BU_SERINO_ZATEN_KULLANILMIS", False)
                Me.SERI_NO.Focus()
                Me.SERI_NO.SelectAll()
                Return False
            Case False
                If MKD = -1 Then
                    Dim HP As New Hashtable From {{"STOK", Id}, {"SERINO", SERI_NO.Text.Trim}, {"CARI", CariId}}
                    ' Only the first row's FIS_TURU is used, with 0 as the fallback given to
                    ' CInt_. If there are no rows, OncekiFisTuru keeps its default of 0.
                    CariHareketleri = DblLocal.GetDataTable("SERINO_NUN_SON_FIS_TURU", HP).Value
                    If Not IsNothing(CariHareketleri) AndAlso CariHareketleri.Rows.Count > 0 Then
                        OncekiFisTuru = CInt_(CariHareketleri.Rows(0)("FIS_TURU"), 0)
                    End If
                End If

                If EverestKasaCashubeAcikmiKapalimi = -1 Then
                    ' Everest kasa yada cashube açık mı kapalı mı
                    If MKD = 1 Then
                        ' The stock query is scoped to the current Lokasyon as well as the product
                        ' Id.
                        sql = "EXEC SERI_NO_ELDEMI @STOK =" & Id & ",@LOKASYON =" & Lokasyon & ",@SERI_NO = '" & SERI_NO.Text.Trim.Replace("'", "''") & "'"

                        Select Case DblLocal.HasResult(sql).Value
                            Case True
                            Case False
                                DRM.Text = Dil.Cevir("SERINO_STOKLARDA_YOK", False)
                                SERI_NO.Focus()
                                SERI_NO.SelectAll()
                                Return False
                        End Select

                    ElseIf MKD = -1 Then

                        ' A serial with no history for this customer and product cannot pass this
                        ' branch.
                        If IsNothing(CariHareketleri) = True OrElse CariHareketleri.Rows.Count = 0 Then
                            DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                            SERI_NO.Focus()
                            SERI_NO.SelectAll()
                            Return False
                        End If

                        ' The empty Case branches are the accepting ones: for example FIS_TURU 20
                        ' or 11 falls through to Return True, while 0 or any unlisted type hits
                        ' Case Else and is rejected.
                        Select Case OncekiFisTuru
                            Case 20 ' 4B TOPTAN SATIŞ FATURASI
                            Case 2, 6, 11, 35, 36 '1B PEROKENDE SATIŞ FATURASI, SATIŞ İADESİ,EXPORT SATIŞ FATURASI EXPORT SATIŞ FATURASI TOPTAN SATIŞ FİŞİ
                            Case Else
                                DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                                SERI_NO.Focus()
                                SERI_NO.SelectAll()
                                Return False
                        End Select
                    End If

                ElseIf EverestKasaCashubeAcikmiKapalimi = 1 Then

                    If MKD = 1 Then
                        sql = "EXEC SERNO_VARMI @STOK =" & Id & ",@SERI_NO = '" & SERI_NO.Text.Trim.Replace("'", "''") & "'"
                        Select Case DblLocal.HasResult(sql).Value
                            Case True
                                DRM.Text = Dil.Cevir("SERINO_STOKLARDA_VAR", False)
                                SERI_NO.Focus()
                                SERI_NO.SelectAll()
                                Return False
                            Case False
                        End Select

                    ElseIf MKD = -1 Then 'SATISTAN İADE
                        If IsNothing(CariHareketleri) OrElse CariHareketleri.Rows.Count = 0 Then

                            DRM.Text = Dil.Cevir("CARIYE_IADE_EDILE_BILIR_SERINO_YOK", False)
                            SERI_NO.Focus()
                            SERI_NO.SelectAll()
                            Return False
                        End If
                        ' Here only types 1 and 19 are accepted; every other value, including 0,
                        ' is rejected.
                        Select Case OncekiFisTuru
                            Case 1, 19 ' ALIM FATURASI, DEVİR GİRİŞ FATURAS
                            Case Else
                                DRM.Text = Dil.Cevir("CARIYE_ALINMIS_SERINO_YOK", False)
                                SERI_NO.Focus()
                                SERI_NO.SelectAll()
                                Return False
                        End Select
                    End If
                End If
                ' Reached only when the serial is not on a pending temporary document and the
                ' branch chosen by MKD did not reject it.
                Return True
        End Select
    End Function

End Class
