''' <summary>
''' Dialog where the cashier enters a coupon number and the server validates it. The caller sets
''' TahsilatTutari, shows the form, then reads Kupon and Tutar after it closes. SEC_Click fills
''' Kupon and Tutar only when the coupon is accepted, and sets both back to zero (Nothing) on any
''' rejection.
''' </summary>
Public Class KuponFrm

Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Sabitler.Dil.Change(Me)
    ' With KeyPreview on, Me_KeyDown receives Escape even while the text box has focus.
    Me.KeyPreview = True
End Sub

Private _kupon As Long
Public Property Kupon As Long
    Get
        Return _kupon
    End Get
    Private Set(ByVal value As Long)
        _kupon = value
    End Set
End Property

Private _tutar As Decimal
Public Property Tutar As Decimal
    Get
        Return _tutar
    End Get
    Private Set(ByVal value As Decimal)
        _tutar = value
    End Set
End Property

Private Sub SEC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SEC.Click
    Try
        ' A result of 0, such as from the fallback argument, skips the lookup and shows the prompt
        ' to enter a coupon number.
        Dim KUPON_KODU As Long = Sabitler.Clng_(KUPON_NO.Text, 0)
        If KUPON_KODU > 0 Then
            DRM.Text = ""
            Try
                ' Codes below 6000000000000000000 get a prefix chosen by Pos_ekrani.Id, e.g. 123
                ' is sent as 6000000000000000123, or 8000000000000000123 when the Id is above
                ' 8000000000000000000.
                If KUPON_KODU < 6000000000000000000 Then
                    If Pos_ekrani.Id > 8000000000000000000 Then
                        KUPON_KODU += 8000000000000000000
                    Else
                        KUPON_KODU += 6000000000000000000
                    End If
                End If

                ' The procedure's result picks the branch. A result of 1 accepts the coupon and 0
                ' means not found. Any other value is treated as already used, and the receipt
                ' number of that earlier use is fetched for the message.
                Dim KUPON_VAR As Long = Sabitler.DblServer.GetLong("EXEC POS_KUPON_KOTROL @KUPON=" & KUPON_KODU)
                If KUPON_VAR = 1 Then
                    Me.Kupon = KUPON_KODU
                    Me.Tutar = Sabitler.DblServer.GetDecimal("EXEC POS_KUPON_TUTAR @KUPON=" & KUPON_KODU)
                    ' A coupon worth more than the amount due needs confirmation. Declining clears
                    ' both values, but the form still closes.
                    If Me.Tutar > Me.TahsilatTutari Then
                        If Not Sabitler.SorSoru("KUPON_TUTARI_FIS_TUTARINDAN_BUYUK", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) Then
                            Me.Kupon = Nothing
                            Me.Tutar = Nothing
                        End If
                    End If
                    Me.Close()
                ElseIf KUPON_VAR = 0 Then
                    Me.Kupon = Nothing
                    Me.Tutar = Nothing
                    DRM.Text = Sabitler.Dil.Cevir("KUPON_NO_BULUNAMADI", False)
                Else
                    Me.Kupon = Nothing
                    Me.Tutar = Nothing
                    DRM.Text = Sabitler.Dil.Cevir("KULLANILDIGI_BELGE", False) & "  : " & Sabitler.DblServer.GetString("EXEC POS_KUPON_BELGENO @KUPON=" & KUPON_KODU)
                End If
            Catch ex As Exception
                ' A server error clears the values and shows the exception text, and the form
                ' stays open for another try.
                Me.Kupon = Nothing
                Me.Tutar = Nothing
                DRM.Text = ex.Message
            End Try
        Else
            DRM.Text = Sabitler.Dil.Cevir("KUPON_NO_GIRINIZ", False)
        End If
    Finally
        ' The text box is refocused and selected on every path, so the next code replaces the old
        ' one.
        KUPON_NO.Focus()
        KUPON_NO.SelectAll()
    End Try
End Sub

Private Sub Klavye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles klavye.Click
    Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    KUPON_NO.Focus()
End Sub

Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Closes the on-screen keyboard that Klavye_Click may have opened.
    KlavyeYerlestir.ProgramKapat("osk")
End Sub

Private Sub VAZGEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
    Me.Close()
End Sub

Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
        VAZGEC.PerformClick()
    End If
End Sub

Private Sub CekNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KUPON_NO.KeyDown
    If e.KeyCode = Keys.Enter Then
        SEC.PerformClick()
    End If
End Sub

Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    KUPON_NO.Focus()
End Sub

''' <summary>
''' The amount due, set by the caller before the user presses SEC. The coupon amount is compared
''' against it.
''' </summary>
Public TahsilatTutari As Decimal

End Class
