Imports SybenoMobil
Imports Ortak.CASE_SQL_ADI
Imports Ortak.CASE_NULL_CHECK
Public Class UtilitiyMobileManage


	Public Shared Function GetCustomerName(vkn As String) As String
		' Empty values and the two listed placeholder numbers skip the database and go straight to
		' the fallback name.
		If vkn.ExNotEmpty AndAlso Not vkn.Trim.In({"11111111111", "22222222222"}) Then   'Odemoda yok guy degerleri degistirilmasin
			' Doubling single quotes keeps the value inside the SQL string literal, so a quote
			' turns into two quotes.
			Dim guvenliVkn As String = vkn.Replace("'", "''")
			Dim customerName As String = Sabitler.DblLocal.GetString("EXEC CARI_AD_FROM_VERGI_NO @VERGI_NO =" & "'" & guvenliVkn & "'")
			If customerName.ExNotEmpty Then Return customerName

			' This runs only when the first procedure returns an empty name. The first non-empty
			' result wins.
			customerName = Sabitler.DblLocal.GetString("EXEC CARI_AD_FROM_VERGI_NO_EB @VERGI_NO =" & "'" & guvenliVkn & "'")
			If customerName.ExNotEmpty Then Return customerName
		End If

		' This fallback is returned when both lookups are empty or the lookup is skipped.
		Return "Muhtelif Müşteri"
	End Function
	''' <summary>
	''' This returns the active terminal account on this PC whose BKM_ID matches the payment's
	''' BankBKMID. When BANKA_POS.AD is null or empty, the name is built from the bank name and
	''' currency name, so bank "A" with currency "B" gives "A B".
	''' </summary>
	Public Shared Function getBankId(f As PaymentList) As IdAdDto


		Return DataDapper _
		   .GetValue(Of IdAdDto) _
		   ("SELECT BANKA_POS.ID As Id,
                                                   CASE WHEN ISNULL(dbo.BANKA_POS.AD,'')='' THEN BANKA.AD + ' ' +DOVIZ_AD.AD ELSE BANKA_POS.AD  END AS Ad
                                                FROM   BANKA_POS   INNER JOIN
                                                       BANKA  ON BANKA_POS.BANKA =BANKA.ID INNER JOIN
		                                               DOVIZ_AD ON BANKA_POS.DOVIZ_AD =DOVIZ_AD.ID  WHERE BANKA_POS.AKTIF=1 AND BANKA_POS.FK_PC_AD=" & Sabitler.PcId & " AND BANKA_POS.BKM_ID = " & f.BankBKMID, True, 120, "LOCAL")



	End Function

	''' <summary>
	''' This runs the same query as getBankId but is keyed directly by bkmId, for callers without a
	''' PaymentList.
	''' </summary>
	Public Shared Function getBankIdWithBkmId(bkmId As Long) As IdAdDto


		Return DataDapper _
		   .GetValue(Of IdAdDto) _
		   ("SELECT BANKA_POS.ID As Id,
                                                   CASE WHEN ISNULL(dbo.BANKA_POS.AD,'')='' THEN BANKA.AD + ' ' +DOVIZ_AD.AD ELSE BANKA_POS.AD  END AS Ad
                                                FROM   BANKA_POS   INNER JOIN
                                                       BANKA  ON BANKA_POS.BANKA =BANKA.ID INNER JOIN
		                                               DOVIZ_AD ON BANKA_POS.DOVIZ_AD =DOVIZ_AD.ID  WHERE BANKA_POS.AKTIF=1 AND BANKA_POS.FK_PC_AD=" & Sabitler.PcId & " AND BANKA_POS.BKM_ID = " & bkmId, True, 120, "LOCAL")



	End Function
	''' <summary>
	''' A meal-card account is the CARI row whose BANAK_AQ matches the payment's BankBKMID.
	''' </summary>
	Public Shared Function getFoodId(f As PaymentList) As IdAdDto


		Return DataDapper.GetValue(Of IdAdDto)("SELECT ID As Id,AD As Ad FROM CARI WHERE BANAK_AQ = " & f.BankBKMID, True, 120, "LOCAL")

	End Function


	Public Shared Function getDayNo(posGecici As Long) As Integer

		' This reads GUN_NO from the POS_GECICI row with the given ID.
		Return DataDapper.GetValue(Of Integer)("SELECT GUN_NO FROM POS_GECICI WHERE ID = " & posGecici, False, 120, "LOCAL")

	End Function
	Public Shared Function getFoodIdWithBkmId(bkmId As Long) As IdAdDto

		Return DataDapper.GetValue(Of IdAdDto)("SELECT ID As Id,AD As Ad FROM CARI WHERE BANAK_AQ = " & bkmId, True, 120, "LOCAL")
	End Function

	''' <summary>
	''' Only forms that are already open are re-listed, so closed screens are not created just to be
	''' refreshed.
	''' </summary>
	Public Shared Sub EkranlariYenile()
		If IsOpenedForm(MasalarFrm.Name) Then MasalarFrm.Listele(Nothing)
		If IsOpenedForm(PaketServisFrm.Name) Then PaketServisFrm.Listele(0, False)
	End Sub
End Class
