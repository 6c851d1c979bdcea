''' <summary>
''' Looks up a happy-hour rule for a barcode at the current location through the local
''' POS_HAPY_HOURS_UYGULA procedure and exposes the outcome as properties. Only the first returned
''' row is read. The parameterless constructor leaves every property at its default, with IsVarmi
''' False.
''' </summary>
Public Class HapyHouse
    Public Sub New()

    End Sub

    Public Sub New(barkod As String, cariId As Long)
        Dim param As New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}, {"BARKOD", barkod}}
        Dim dtHH As DataTable = Sabitler.DblLocal.GetDataTable("POS_HAPY_HOURS_UYGULA", param)
        If Not IsNothing(dtHH) Then
            If dtHH.Rows.Count > 0 Then
                IsCariSecilirseUygulanirmi = CBool_(dtHH.Rows(0)("CARI_SECILIRSE_UYGULANIRMI"), False)

                ' A customer other than VarsayilanCari blocks the rule unless
                ' CARI_SECILIRSE_UYGULANIRMI allows it. In that case every value goes back to its
                ' default and the constructor returns.
                If cariId <> VarsayilanCari Then
                    If IsCariSecilirseUygulanirmi = False Then
                        FiyatId = 0
                        Oran = 0
                        IsPuanKazanma = True
                        IsTanimliIndirimleriAlirmi = True
                        IsVarmi = False
                        Return
                    End If
                End If

                ' This is reached only for the default customer, or when the rule allows a
                ' selected customer. Null columns fall back to 0 or False.
                FiyatId = Clng_(dtHH.Rows(0)("STOK_FIYAT_AD"), 0)
                Oran = CInt_(dtHH.Rows(0)("ORAN"), 0)
                IsPuanKazanma = CBool_(dtHH.Rows(0)("PUAN_KAZANMA"), False)
                IsTanimliIndirimleriAlirmi = CBool_(dtHH.Rows(0)("INDIRIMLER_ALMA"), False)
                IsVarmi = True
            End If
        End If
    End Sub

    Public Property Oran As Integer = 0
    Public Property IsPuanKazanma As Boolean = True
    Public Property IsTanimliIndirimleriAlirmi As Boolean = True
    Public Property IsCariSecilirseUygulanirmi As Boolean
    Public Property FiyatId As Long = 0
    Public Property IsVarmi As Boolean = False
End Class
