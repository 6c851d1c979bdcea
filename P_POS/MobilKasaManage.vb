Imports System.Net.Http

Imports Newtonsoft.Json
Imports P_POS.ClsEFatura
Imports Ortak.CASE_SQL_ADI
Imports Ortak.CASE_NULL_CHECK

Public Class MobilKasaManage
	''' <summary>
	''' Lazy(Of T) built this way is thread-safe, so one instance is created even if threads race on
	''' first access. The private constructor stops anyone making another.
	''' </summary>
	Private Shared ReadOnly Lazy As Lazy(Of MobilKasaManage) = New Lazy(Of MobilKasaManage)(Function() New MobilKasaManage())
	Public Shared ReadOnly Property Instance As MobilKasaManage
		Get
			Return Lazy.Value
		End Get
	End Property

	Private Sub New()
	End Sub
	Public Function HasMobilKasa() As Boolean

		Return Not Sabitler.MobilPosList.ExEmptyList()
	End Function
	''' <summary>
	''' An id of 0, no terminals or no matching open-bill row all return True. Every terminal gets
	''' Remove, but only a failed result from the one named "BEKO" turns the result to False; other
	''' terminals' failures are ignored.
	''' </summary>
	Public Async Function MasaKilidiKaldir(id As Long) As Task(Of Boolean)
		If id = 0 Then Return True
		If HasMobilKasa() Then
			Dim idDto = DataDapper.GetValue(Of MobilIdDto)($"EXEC POS_PELNOVAN_OR_SYBENO_ACIK @ID={id}", False, 120, "LOCAL")
			If idDto.Has Then
				Dim bb = True
				For Each item In Sabitler.MobilPosList
					Dim sonuc = Await item.Remove(idDto)
					If Not sonuc AndAlso item.Name = "BEKO" Then
						bb = sonuc
					End If
				Next

				Return bb
			End If

		End If

		Return True
	End Function

	''' <summary>
	''' The old copy is removed and awaited first. Each AddAsync is then started without being
	''' awaited, so the method returns before terminals finish, and errors surface only in the log.
	''' </summary>
	Public Async Function MobilPosaGonder(fis As YenidenHesapla) As Task

		If Sabitler.MobilPosList.ExEmptyList() Then Return

		Await Remove(fis.Id)

		For Each item In Sabitler.MobilPosList
			_AtesleVeLogla(item.AddAsync(fis), item.Name)
		Next
	End Function


	Private Async Function Remove(fis As Long) As Task
		For Each item In Sabitler.MobilPosList
			Await MasaKilidiKaldir(fis)
		Next

	End Function

	Public Async Function MobilPosaGonder(id As Long) As Task
		If Sabitler.MobilPosList.ExEmptyList() Then Return

		Await Remove(id)

		For Each item In Sabitler.MobilPosList
			_AtesleVeLogla(item.AddAsync(), item.Name)
		Next
	End Function

	''' <summary>
	''' Async Sub lets callers start it without waiting. The Try around the await catches a faulted
	''' task and logs it under a category with the terminal name, so the exception does not escape.
	''' </summary>
	Private Async Sub _AtesleVeLogla(gorev As Task, kasaAdi As String)
		Try
			Await gorev
		Catch ex As Exception
			Utility.Log.GetInstance.Log(ex.Message, $"MobilPosaGonder_{kasaAdi}")
		End Try


	End Sub

	''' <summary>
	''' This looks the id up through the closed-bill procedure. Each terminal's Remove result is
	''' awaited in turn but ignored.
	''' </summary>
	Public Async Function MobilKasalardanFisiSil(id As Long) As Task

		If id = 0 Then Return
		If HasMobilKasa() Then
			Dim idDto = DataDapper.GetValue(Of MobilIdDto)($"EXEC POS_PELNOVAN_OR_SYBENO_KAPALI @ID={id}", False, 120, "LOCAL")
			If idDto.Has Then
				For Each item In Sabitler.MobilPosList
					Await item.Remove(idDto)
				Next

			End If
		End If

	End Function

End Class
