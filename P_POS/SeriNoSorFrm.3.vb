''' <summary>
''' A modal dialog that takes a value typed into SERI_NO and closes with OK only after
''' SERI_NO_KONTROL accepts it against the local database. Id and CariId must be set by the caller
''' before showing, because both are sent as query parameters. Each rejection writes a translated
''' message to DRM and selects the text so the user can retype, while the dialog stays open. Enter
''' in SERI_NO and the SEC button lead to the same check.
''' </summary>
Public Class SeriNoSorFrm
    Public Id As Long
    Public CariId As Long

    Private Sub OZEL_KOD_SOR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLocation(Me)
        Dil.Change(Me)
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        ' On False the form stays open and DRM shows the reason.
        If SERI_NO_KONTROL() Then
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        ' The argument string ends with this form's Name.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    Private Sub SERI_NO_SOR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether by OK, Cancel or the window's close box, and pairs with the
        ' keyboard launched from klavye.
        ProgramKapat("osk")
    End Sub

    Private Sub CEK_NO_KeyDown(sender As Object, e As KeyEventArgs) Handles SERI_NO.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Sends Enter through SEC, so typed input gets the same checks as a click.
            SEC.PerformClick()
        End If
    End Sub

    Private Sub HEDIYE_CEKI_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Runs on each activation, for example after the keyboard takes focus, so typing goes back
        ' to SERI_NO.
        SERI_NO.Focus()
    End Sub

    Private Function SERI_NO_KONTROL() As Boolean
        ' Blank or whitespace-only input is refused without any message.
        If SERI_NO.Text.Trim = "" Then Return False

        Dim DocumentTypeId As Integer
        Dim SQLStr As String
        Dim dt As DataTable = Nothing

        ' With documentType at -1 and islemTipi at 1, the path taken is the pending-document check
        ' followed by the SERI_NO_ELDEMI check.
        Dim documentType As Integer = -1
        Dim islemTipi As Integer = 1


        ' Doubling single quotes keeps the typed value inside the SQL literal; a match in a
        ' POS_GECICI row with ANA_DATAYA_ISLENDI = 0 means the value is already used in a pending
        ' document.
        Dim SeriVar = DblLocal.IsFind("SELECT TOP 1 PGD.SERI_NO 
                      FROM  POS_GECICI AS PG INNER JOIN POS_GECICI_DETAY AS PGD ON PG.ID=PGD.POS_GECICI 
                      WHERE PG.ANA_DATAYA_ISLENDI =0 AND  PGD.SERI_NO='" & SERI_NO.Text.Trim().Replace("'", "''") & "'")

        If SeriVar = True Then
            DRM.Text = Dil.Cevir("BELGEDE_BU_SERINO_ZATEN_KULLANILMIS", False)
            SERI_NO.Focus()
            SERI_NO.SelectAll()
            Return False
        End If

        If islemTipi = -1 Then
            ' The CInt_ call below yields 0 when FIS_TURU cannot be read, and 0 is in neither
            ' accepted list.
            dt = DblLocal.GetDataTable("SERINO_NUN_SON_FIS_TURU", New Hashtable From {{"STOK", Id}, {"SERINO", SERI_NO.Text.Trim}, {"CARI", CariId}})
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                DocumentTypeId = CInt_(dt.Rows(0)("FIS_TURU"), 0)
            End If
        End If

        If documentType = -1 Then
            If islemTipi = 1 Then
                ' The value must be found for this Id at the current Lokasyon.
                SQLStr = "EXEC SERI_NO_ELDEMI @STOK =" & Id & ",@LOKASYON =" & Lokasyon & ",@SERI_NO = '" & SERI_NO.Text.Trim().Replace("'", "''") & "'"
                If Not DblLocal.IsFind(SQLStr) Then
                    DRM.Text = Dil.Cevir("SERINO_STOKLARDA_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            ElseIf islemTipi = -1 Then
                If IsNothing(dt) Or dt.Rows.Count = 0 Then
                    DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                ElseIf Not (DocumentTypeId = 2 _
                            Or DocumentTypeId = 6 _
                            Or DocumentTypeId = 20 _
                            Or DocumentTypeId = 11 _
                            Or DocumentTypeId = 35 _
                            Or DocumentTypeId = 36 _
                            ) Then
                    DRM.Text = Dil.Cevir("CARIYE_SATILMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            End If

        ElseIf documentType = 1 Then
            If islemTipi = 1 Then
                ' In this branch the result is reversed: an existing match rejects the value.
                SQLStr = "EXEC SERNO_VARMI @STOK =" & Id & ",@SERI_NO = '" & SERI_NO.Text.Trim().Replace("'", "''") & "'"
                If DblLocal.IsFind(SQLStr) Then
                    DRM.Text = Dil.Cevir("SERINO_STOKLARDA_VAR", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            ElseIf islemTipi = -1 Then
                If IsNothing(dt) OrElse dt.Rows.Count = 0 Then
                    DRM.Text = Dil.Cevir("CARIYE_IADE_EDILE_BILIR_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                ElseIf Not (DocumentTypeId = 1 _
                            Or DocumentTypeId = 19) Then
                    DRM.Text = Dil.Cevir("CARIYE_ALINMIS_SERINO_YOK", False)
                    SERI_NO.Focus()
                    SERI_NO.SelectAll()
                    Return False
                End If
            End If
        End If

        ' Reached only when no branch above has rejected the input.
        Return True

    End Function
End Class
