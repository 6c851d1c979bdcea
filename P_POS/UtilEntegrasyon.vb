Imports Entegrasyon
Imports Extensions
Imports Utility
Public Class UtilEntegrasyon
    ''' <summary>
    ''' The cache is keyed by firma alone, so the answer for the first store queried serves every
    ''' later store of that firma. Only a cached True skips the server; a cached False is queried
    ''' again on each call.
    ''' </summary>
    Private _hasProduct As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Runs ENT_Product against the local database. Single quotes are doubled inside each literal
    ''' so the values stay within their quotes.
    ''' </summary>
    Private Function GetProductBarkod(saveProduct As SaveProduct) As String
        Dim barkod = DataDapper.GetValue(Of String)($"EXEC ENT_Product @MAGAZA='{saveProduct.Magaza.Replace("'", "''")}', @ENT_NAME = '{saveProduct.Firma.Replace("'", "''")}' , @ID='{saveProduct.Id.Replace("'", "''")}'", True, 600, "LOCAL")
        Return barkod
    End Function
    Private Function GetProductBarkodServer(saveProduct As SaveProduct) As String
        Dim barkod = DataDapper.GetValueServer(Of String)($"EXEC ENT_Product @MAGAZA='{saveProduct.Magaza.Replace("'", "''")}', @ENT_NAME = '{saveProduct.Firma.Replace("'", "''")}' , @ID='{saveProduct.Id.Replace("'", "''")}'", True, 600, "SERVER")
        Return barkod
    End Function
    ''' <summary>
    ''' Tries the local database first and then the server. When both return empty, the product is
    ''' registered through Save and the fixed undefined-product barcode is returned. Save's result
    ''' is ignored, so that barcode is returned even if registration fails.
    ''' </summary>
    Public Function GetBarkod(saveProduct As SaveProduct) As String

        Dim barkod = GetProductBarkod(saveProduct)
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
    ''' Returns True only when the order is already stored locally for this platform and Kabul has
    ''' been called. Kabul's own outcome is not checked.
    ''' </summary>
    Public Function VarsaKabulet(id As String, entegrasyon As IEntegrasyon) As Boolean
        If Sabitler.DblLocal.Has($"SELECT ID FROM POS_GECICI WHERE ENT_FIRMA_ID = {entegrasyon.EntInfo.Id} AND ENT_ID='{id.Replace("'", "''")}'", False, 120, "LOCAL") Then
            entegrasyon.Kabul(id, 30, False, "")
            Return True
        End If
        Return False
    End Function


    Public Function HasProduct(firma As String, magaza As String) As Boolean
        Dim has As Boolean = False
        If _hasProduct.ContainsKey(firma) Then
            has = _hasProduct(firma)
        End If

        ' A missing key or a cached False falls through to ENT_PRODUCT_HAS on the server. A cached
        ' True returns at once.
        If Not has Then
            has = Sabitler.DblServer.Has($"EXEC ENT_PRODUCT_HAS @NAME='{firma.Replace("'", "''")}',@MAGAZA='{magaza.Replace("'", "''")}'").Value
        Else
            Return has
        End If
        ' Stores the latest answer, so a True result lets later calls for the same firma skip the
        ' server.
        If Not _hasProduct.ContainsKey(firma) Then
            _hasProduct.Add(firma, has)
        Else
            _hasProduct(firma) = has
        End If
        Return has
    End Function
    
End Class
Public Class SaveProduct
    Public Id As String
    Public Ad As String
    Public Price As Decimal
    Public Aciklama As String
    Public Firma As String
    Public Magaza As String
    Sub New(id As String, ad As String, price As Decimal, aciklama As String, firma As EntFirma, magaza As String)
        Me.Id = id
        Me.Ad = ad
        Me.Price = price
        Me.Aciklama = aciklama
        Me.Magaza = magaza
        ' Firma holds the text of firma.ToString(). This text is the value matched against
        ' ENT_NAME in every query.
        Me.Firma = firma.ToString()
    End Sub

    ''' <summary>
    ''' Returns False only when Id is empty. It returns True when the product already exists on the
    ''' server, when the existence check errors, when the server save reports an error, or when the
    ''' local row already exists. Otherwise it returns the local insert's result.
    ''' </summary>
    Public Function Save() As Boolean
        If Id.ExEmpty Then
            Return False
        End If
        Dim hasProduct = Sabitler.DblServer.Has($"SELECT ID_X FROM Pos_Ent_Products WHERE ID_X='{Id.Replace("'", "''")}' AND ENT_NAME='{Firma.Replace("'", "''")}' AND MAGAZA='{Magaza.Replace("'", "''")}'")
        If Not hasProduct.IsError AndAlso Not hasProduct.Value Then
            Dim hashTable1 As Hashtable = New Hashtable
            ' ID 0 is sent for a new row. The data layer reports the assigned key in
            ' KayitDurumu.Id, which is read after the save.
            hashTable1.Add("ID", 0)
            hashTable1.Add("ID_X", Id)
            hashTable1.Add("NAME", Sabitler.TemizleSql(Ad))
            hashTable1.Add("PRICE", Price)
            hashTable1.Add("DESCRIPTION", Sabitler.TemizleSql(Aciklama))
            hashTable1.Add("ENT_NAME", Firma)
            hashTable1.Add("MAGAZA", Magaza)
            hashTable1.Add("IS", "S")
            hashTable1.Add("TABLO", "Pos_Ent_Products")
            Dim urunKaydi = hashTable1
            Using dl As ServerDataLayer = New ServerDataLayer
                Dim ht = New ArrayList From {urunKaydi}
                dl.Save(ht, "PRODUCT_SAVE")
                If Not dl.KayitDurumu.Hatavarmi Then
                    Dim kayitId As Long = dl.KayitDurumu.Id
                    ' The local insert reuses the server-assigned ID, so both databases hold the
                    ' product under the same key. It is skipped when that ID is already present
                    ' locally.
                    If Not Sabitler.DblLocal.Has($"SELECT ID_X FROM Pos_Ent_Products WHERE ID={kayitId}", False, 120, "LOCAL") Then
                        Dim sql As String = $"INSERT INTO Pos_Ent_Products(ID,ID_X,NAME,PRICE,DESCRIPTION,ENT_NAME,MAGAZA) VALUES({kayitId},'{Id.Replace("'", "''")}','{Sabitler.TemizleSql(Ad)}',{Price.ToString(System.Globalization.CultureInfo.InvariantCulture)},'{Sabitler.TemizleSql(Aciklama)}','{Firma.Replace("'", "''")}','{Magaza.Replace("'", "''")}')"
                        Return Sabitler.DblLocal.SaveRow(sql, True)
                    End If
                End If
            End Using
        End If
        Return True
    End Function
End Class
