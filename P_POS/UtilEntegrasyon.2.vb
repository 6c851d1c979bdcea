' Resolves an integration's product id to a POS barcode and keeps an integration product catalog
' on both the server and the local database. GetBarkod tries the local database first, then the
' server, and falls back to SaveProduct.Save when both return nothing. Save writes the product on
' the server through ServerDataLayer, then copies the row locally under the server-assigned id.
' HasProduct caches per-firm answers in the instance, and VarsaKabulet accepts orders already
' stored in POS_GECICI. All SQL is built by concatenation, with text values passed through
' SqlMetin first.
Imports System.Windows.Forms
Imports Extensions
Imports Utility
Imports System.Runtime.CompilerServices

Public Class UtilEntegrasyon
	Public Sub New()

	End Sub
	''' <summary>
	''' Doubles single quotes so a value can sit inside a quoted SQL literal. Nothing becomes an
	''' empty string, so O'Brien becomes O''Brien.
	''' </summary>
	Private Shared Function SqlMetin(value As String) As String
		Return If(value, String.Empty).Replace("'", "''")
	End Function

	Private Function GetProductBarkod(saveProduct As SaveProduct) As String
		Return DataDapper.GetValue(Of String)("EXEC ENT_Product @ENT_NAME = '" & SqlMetin(saveProduct.Firma) & "' , @ID='" & SqlMetin(saveProduct.Id) & "'", True, 600, "LOCAL")
	End Function

	Private Function GetProductBarkodServer(saveProduct As SaveProduct) As String
		Return DataDapper.GetValueServer(Of String)("EXEC ENT_Product @ENT_NAME = '" & SqlMetin(saveProduct.Firma) & "' , @ID='" & SqlMetin(saveProduct.Id) & "'", True, 600, "SERVER")
	End Function

	''' <summary>
	''' Lookup order is local, then server. When both are empty, the product is registered through
	''' Save, whose result is ignored. The caller then receives Sabitler.TanimsizUrunBarkodu instead
	''' of an empty string.
	''' </summary>
	Public Function GetBarkod(saveProduct As SaveProduct) As String
		Dim barkod As String = GetProductBarkod(saveProduct)
		If barkod.ExEmpty() Then
			barkod = GetProductBarkodServer(saveProduct)
			If barkod.ExEmpty() Then
				saveProduct.Save()
				barkod = Sabitler.TanimsizUrunBarkodu
			End If
		End If
		Return barkod
	End Function


	''' <summary>
	''' A matching POS_GECICI row means the order is already stored locally. It is then accepted
	''' with Kabul(id, 30, False, ""), and True is returned.
	''' </summary>
	Public Function VarsaKabulet(id As String, entegrasyon As Entegrasyon.IEntegrasyon) As Boolean
		If Sabitler.DblLocal.Has("SELECT ID FROM POS_GECICI WHERE ENT_FIRMA_ID = " & entegrasyon.EntInfo.Id & " AND ENT_ID='" & SqlMetin(id) & "'", False, 120, "LOCAL") Then
			entegrasyon.Kabul(id, 30, False, "")
			Return True
		Else
			Return False
		End If
	End Function

	Private _hasProduct As New Dictionary(Of String, Boolean)

	''' <summary>
	''' The cache key is the firm alone, so magaza only matters on a server query. A cached True
	''' returns at once, while a cached False is queried again on every call. Example: "X" gets
	''' False, which is cached and rechecked next time; once the server returns True, "X" is never
	''' queried again for any magaza.
	''' </summary>
	Public Function HasProduct(firma As String, magaza As String) As Boolean
		Dim result As Boolean = False
		If _hasProduct.ContainsKey(firma) Then
			result = _hasProduct(firma)
		End If

		If Not result Then
			result = Sabitler.DblServer.Has("EXEC ENT_PRODUCT_HAS @NAME='" & SqlMetin(firma) & "',@MAGAZA='" & SqlMetin(magaza) & "'").Value
		Else
			Return result
		End If
		If Not _hasProduct.ContainsKey(firma) Then
			_hasProduct.Add(firma, result)
		Else
			_hasProduct(firma) = result
		End If

		Return result
	End Function
End Class

Public Class SaveProduct
	Public Id As String
	Public Ad As String
	Public Price As Decimal
	Public Aciklama As String
	Public Firma As String
	Public Magaza As String
	Public Sub New(id As String, ad As String, price As Decimal, aciklama As String, firma As Entegrasyon.EntFirma, magaza As String)
		Me.Id = id
		Me.Ad = ad
		Me.Price = price
		Me.Aciklama = aciklama
		Me.Magaza = magaza
		Me.Firma = firma.ToString()
	End Sub
	Private Shared Function SqlMetin(value As String) As String
		Return If(value, String.Empty).Replace("'", "''")
	End Function

	''' <summary>
	''' An empty Id returns False without touching either database.
	''' </summary>
	Public Function Save() As Boolean
		If Id.ExEmpty() Then Return False
		Dim result = Sabitler.DblServer.Has("SELECT ID_X FROM Pos_Ent_Products WHERE ID_X='" & SqlMetin(Id) & "' AND ENT_NAME='" & SqlMetin(Firma) & "' AND MAGAZA='" & SqlMetin(Magaza) & "'")
		' True is returned both when the row already exists and when the existence check reports
		' an error, so neither case attempts an insert.
		If result.IsError OrElse result.Value Then Return True

		Dim table = New Hashtable() From {
			{"ID", 0}, {"ID_X", Id}, {"NAME", Sabitler.TemizleSql(Ad)}, {"PRICE", Price}, {"DESCRIPTION", Sabitler.TemizleSql(Aciklama)}, {"ENT_NAME", Firma}, {"MAGAZA", Magaza}, {"IS", "S"}, {"TABLO", "Pos_Ent_Products"}
		}
		Using dtl = New ServerDataLayer
			dtl.Save(New ArrayList From {table}, "PRODUCT_SAVE")
			If dtl.KayitDurumu.Hatavarmi Then
				Return True
			Else
				' The local copy reuses the server's new record id, and the check on that id keeps
				' a rerun from inserting it twice.
				Dim kayitId As Long = dtl.KayitDurumu.Id
				If Sabitler.DblLocal.Has("SELECT ID_X FROM Pos_Ent_Products WHERE ID=" & kayitId, False, 120, "LOCAL") Then
					Return True
				Else
					' The price uses InvariantCulture so 12.5 is written as 12.5, not 12,5 under a
					' Turkish culture.
					Dim sql As String = "INSERT INTO Pos_Ent_Products(ID,ID_X,NAME,PRICE,DESCRIPTION,ENT_NAME,MAGAZA) VALUES(" & kayitId & ",'" & SqlMetin(Me.Id) & "','" & Sabitler.TemizleSql(Me.Ad) & "'," & Me.Price.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & Sabitler.TemizleSql(Me.Aciklama) & "','" & SqlMetin(Me.Firma) & "','" & SqlMetin(Me.Magaza) & "')"
					Return Sabitler.DblLocal.SaveRow(sql, True)
				End If
			End If
		End Using
	End Function
End Class
