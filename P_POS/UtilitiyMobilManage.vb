' Shared lookups against the local database, keyed by a tax number or a payment's BKM id: a
' customer name, an active bank POS entry or a CARI entry, each returned as an Id and Ad pair,
' plus a refresh of the open table and package-service screens. Each paired method runs the same
' query, one reading the id from a PaymentList and one taking it directly.
Imports Extensions
Imports SybenoMobil
Public Class UtilitiyMobilManage

    ''' <summary>
    ''' Falls back to "Muhtelif Müşteri" when the tax number is empty, equals the eleven-ones value,
    ''' or the lookup returns an empty name.
    ''' </summary>
    Public Shared Function MusteriAdiVer(vkn As String) As String
        If vkn.ExNotEmpty AndAlso vkn.Trim <> "11111111111" Then
            ' Single quotes are doubled so the value stays inside the SQL string literal.
            Dim musteriAd = DblLocal.GetString("EXEC CARI_AD_FROM_VERGI_NO @VERGI_NO ='" & vkn.Replace("'", "''") & "'")
            If musteriAd.ExNotEmpty Then
                Return musteriAd
            End If
        End If
        Return "Muhtelif Müşteri"
    End Function

    ''' <summary>
    ''' Ad is the POS name, or the bank name when that is null or empty, followed by a space and the
    ''' currency name. Only active POS rows for the current PcId match.
    ''' </summary>
    Public Shared Function getBankId(f As PaymentList) As IdAdDto
        Return DataDapper.GetValue(Of IdAdDto)("SELECT BANKA_POS.ID As Id,
                                                   CASE WHEN ISNULL(dbo.BANKA_POS.AD,'')='' THEN BANKA.AD + ' ' +DOVIZ_AD.AD ELSE BANKA_POS.AD + ' ' +DOVIZ_AD.AD END AS Ad
                                                FROM   BANKA_POS   INNER JOIN
                                                       BANKA  ON BANKA_POS.BANKA =BANKA.ID INNER JOIN
		                                               DOVIZ_AD ON BANKA_POS.DOVIZ_AD =DOVIZ_AD.ID  WHERE BANKA_POS.AKTIF=1 AND BANKA_POS.FK_PC_AD=" & PcId & " AND BANKA_POS.BKM_ID = " & f.BankBKMID, True, 120, "LOCAL")
    End Function
    ''' <summary>
    ''' Runs the same query as getBankId, but with the BKM id passed in directly.
    ''' </summary>
    Public Shared Function getBankIdPelnovan(bkmId As Long) As IdAdDto
        Return DataDapper.GetValue(Of IdAdDto)("SELECT BANKA_POS.ID As Id,
                                                   CASE WHEN ISNULL(dbo.BANKA_POS.AD,'')='' THEN BANKA.AD + ' ' +DOVIZ_AD.AD ELSE BANKA_POS.AD + ' ' +DOVIZ_AD.AD END AS Ad
                                                FROM   BANKA_POS   INNER JOIN
                                                       BANKA  ON BANKA_POS.BANKA =BANKA.ID INNER JOIN
		                                               DOVIZ_AD ON BANKA_POS.DOVIZ_AD =DOVIZ_AD.ID  WHERE BANKA_POS.AKTIF=1 AND BANKA_POS.FK_PC_AD=" & PcId & " AND BANKA_POS.BKM_ID = " & bkmId, True, 120, "LOCAL")
    End Function
    ''' <summary>
    ''' Matches the payment's BKM id against the BANAK_AQ column of CARI.
    ''' </summary>
    Public Shared Function getFoodId(f As PaymentList) As IdAdDto
        Return DataDapper.GetValue(Of IdAdDto)("SELECT ID As Id,AD As Ad FROM CARI WHERE BANAK_AQ = " & f.BankBKMID, True, 120, "LOCAL")
    End Function
    Public Shared Function getFoodId(bkmId As Long) As IdAdDto
        Return DataDapper.GetValue(Of IdAdDto)("SELECT ID As Id,AD As Ad FROM CARI WHERE BANAK_AQ = " & bkmId, True, 120, "LOCAL")
    End Function

    ''' <summary>
    ''' Reloads only the forms that are currently open, so a closed screen is never touched.
    ''' </summary>
    Public Shared Sub EkranlariYenile()
        If Sabitler.IsOpenedForm(MasalarFrm.Name) Then
            MasalarFrm.Listele(Nothing)
        End If
        If Sabitler.IsOpenedForm(PaketServisFrm.Name) Then
            PaketServisFrm.Listele(0L, False)
        End If
    End Sub
End Class
