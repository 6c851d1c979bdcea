' Polls a SOAP ordering service on a WinForms timer, turns each received order message into the
' POS order model, and sends order and restaurant state changes back. Basla starts the timer. Its
' Tick handler stops it and runs Work, which does these steps: refresh the local menu if none is
' stored, load option multipliers, fetch one message, write it to a file and parse it, map it
' through Map and AddProduct, and hand it to automatic saving or the caller screen. Work then
' restarts the timer through Basla, and every third cycle it also calls GetStatus. The order-state
' methods share one client and header, and each retries a rejected update once.
Imports P_POS.YS
Imports System.ServiceModel
Imports System.IO
Imports Entegrasyon
Imports Extensions
Imports DevExpress.Mvvm.Native
Public Class ManageEskiYemekSepeti
    Inherits UtilEntegrasyon
    Implements IEntegrasyon
    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    Private ReadOnly _client As IntegrationSoapClient
    ''' <summary>
    ''' While _authHeader is Nothing, a new header is built from EntInfo's user name and password on
    ''' every access, so EntInfo must be set before the first service call.
    ''' </summary>
    Private ReadOnly Property authHeader As YS.AuthHeader
        Get
            If IsNothing(_authHeader) Then
                Return New YS.AuthHeader() With {
                    .UserName = EntInfo.UserName,
                    .Password = EntInfo.UserPassword
               }
            End If
            Return _authHeader
        End Get
    End Property
    ''' <summary>
    ''' Shared by all instances and relative to the working directory; Work deletes and rewrites
    ''' this file for each message before parsing it back.
    ''' </summary>
    Public Shared FileName As String = "ys.xml"
    ''' <summary>
    ''' Counts finished polling cycles; Work's Finally block uses it to call GetStatus on every
    ''' third cycle.
    ''' </summary>
    Private _gidisSayisi As Integer
    ''' <summary>
    ''' The order-state methods accept either this reply or LIMIT as success; the restaurant-state
    ''' methods compare against "OK" alone.
    ''' </summary>
    Private Shared OK As String = "OK"
    Private Shared LIMIT As String = "Order Update Limit Exceeded"
    Sub New()
        _client = New YS.IntegrationSoapClient
    End Sub
    Private ReadOnly _authHeader As YS.AuthHeader
    ''' <summary>
    ''' Maps an option ID to a price divisor. It stays Nothing until CarpanlariAl first runs, and
    ''' AddProduct skips the division while it is Nothing or empty.
    ''' </summary>
    Public YemekSepetiOptionsCarpan As Dictionary(Of String, Decimal)

    ''' <summary>
    ''' With no timer, a 1 ms timer is created so the first poll starts almost at once. When Work
    ''' passes the timer back, an interval still at 1 is raised to 30000 ms, and any other interval
    ''' Work chose is kept.
    ''' </summary>
    Public Sub Basla(Optional ByVal timer As Object = Nothing) Implements Entegrasyon.IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New Timer() With {
                .Interval = 1}
            AddHandler DirectCast(timer, Timer).Tick, New EventHandler(AddressOf Timmer_Tick)
        ElseIf DirectCast(timer, Timer).Interval = 1 Then
            DirectCast(timer, Timer).Interval = 30000
        End If
        DirectCast(timer, Timer).Start()
    End Sub
    ''' <summary>
    ''' The timer is stopped before Work so ticks cannot overlap while the Async Sub awaits; Work's
    ''' Finally block restarts it through Basla.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim timer As Timer = TryCast(sender, Timer)
        timer.[Stop]()
        Call Work(timer)
    End Sub
    ''' <summary>
    ''' A message counts as present whenever GetMessageV2 returned something other than Nothing.
    ''' </summary>
    Private Shared Function SiparisVarmi(ByVal siparis As String) As Boolean
        Return Not IsNothing(siparis)
    End Function

    ''' <summary>
    ''' Builds the POS order from the parsed order. The message ID goes to Kod, CustomerId becomes
    ''' the card number, and the payment type comes from GetTahsilatTipi. Products are added one
    ''' EntUrun each, in the order they arrive.
    ''' </summary>
    Private Function Map(ByVal item As YemekSepetiInfo) As EntSiparis
        Dim result = New EntSiparis() With {
            .EntragrasyonFirma = EntFirma.YemekSepeti,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = item.Order.Id.ToString(),
            .Kod = item.Order.MessageId,
            .DeliveryType = ""
       }
        result.Custemer = New CustemerInfo() With {
            .Adres = item.GetAddress,
            .CustomerPhone = item.Order.CustomerPhone,
            .CustomerName = item.Order.CustomerName,
            .CardNumber = item.Order.CustomerId,
            .AdressName = EntFirma.YemekSepeti.ToString
       }

        result.Toplam = CDec_(item.Order.OrderTotal)
        result.TahsilatTuru = item.GetTahsilatTipi
        result.Notu = item.Order.OrderNote

        result.Products = New List(Of EntUrun)()
        For Each product As YemekSepetiDto.Product In item.Order.Product
            AddProduct(result, product)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The barcode comes from GetBarkod on a SaveProduct built from the item's ID, name and price,
    ''' so it matches what SaveProducts stored for that ID.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, Item As YemekSepetiDto.Product)
        Dim saveProduct As New SaveProduct(Item.Id, Item.Name, Conv.CDec_(Item.Price), "", EntFirma.YemekSepeti, EntInfo.Name)
        Dim entUrun As New EntUrun() With {
        .Id = Item.Id,
        .Barkod = GetBarkod(saveProduct),
        .Ad = Item.Name,
        .Miktar = Sabitler.CDec_(Item.Quantity),
        .Fiyat = Sabitler.CDec_(Item.Price)
    }
        ' A positive ParentIndex marks a child line, which gets a "---" prefix. The StartsWith
        ' check keeps the prefix from being added twice.
        If Conv.CInt_(Item.ParentIndex) > 0 AndAlso Not entUrun.Ad.StartsWith("---") Then entUrun.Ad = String.Concat("---", entUrun.Ad)
        ' A zero-quantity line is kept as one unit at price 0, with FiyatSifirOlabilir set to
        ' False.
        If entUrun.Miktar = 0 Then
            entUrun.FiyatSifirOlabilir = False
            entUrun.Fiyat = 0
            entUrun.Miktar = 1
        End If
        Dim fiyat = entUrun.Fiyat
        ' The price is divided by the first option multiplier that is positive and not 1. IDs
        ' missing from the dictionary return 0 from GetValueOrDefault, and both they and
        ' multipliers of 1 are passed over. For example, if the converted multiplier is 1.5, a
        ' price of 30 becomes 20.
        If Not IsNothing(YemekSepetiOptionsCarpan) AndAlso YemekSepetiOptionsCarpan.Count > 0 Then
            Dim OptionsIds = StringToList(Of String)(Item.OptionIds)
            If Not IsNothing(OptionsIds) Then
                For Each i As String In OptionsIds
                    Dim ca As Decimal = YemekSepetiOptionsCarpan.GetValueOrDefault(i)
                    If ca > 0 Then
                        If ca <> 1 - 0 AndAlso ca <> 1 Then
                            Dim deger As Decimal = Sabitler.CDec_(TeraziUcHane(ca.ToString))
                            fiyat = fiyat / deger
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        entUrun.Fiyat = fiyat

        ' Each "|"-separated part becomes a zero-priced companion item with the parent's quantity;
        ' for example, "A|B" adds two entries to BirlikteSatilanlar.
        If Not String.IsNullOrWhiteSpace(Item.Options) Then
            Dim options = Split(Item.Options, "|")
            For Each opt In options
                Dim OptionItem As New EntUrun With
                 {
                    .Id = "",
                    .Barkod = "",
                    .Miktar = Sabitler.CDec_(Item.Quantity),
                    .Ad = opt,
                    .Fiyat = 0
                }
                entUrun.BirlikteSatilanlar.Add(OptionItem)
            Next
        End If
        result.Products.Add(entUrun)
    End Sub
    ''' <summary>
    ''' Loads once per instance, because later calls see a non-Nothing dictionary and return at
    ''' once. A table change therefore needs a new instance. For duplicate IDs the first row wins.
    ''' If the query yields Nothing, the dictionary stays empty for good.
    ''' </summary>
    Private Sub CarpanlariAl()
        If IsNothing(YemekSepetiOptionsCarpan) Then
            YemekSepetiOptionsCarpan = New Dictionary(Of String, Decimal)
            Dim DataOptions = DblLocal.GetDataTable("SELECT ID_X,CARPAN FROM YS_Options WHERE ISNULL(  CARPAN,0) > 0").Value
            If Not IsNothing(DataOptions) Then
                For Each row As DataRow In DataOptions.Rows
                    If Not YemekSepetiOptionsCarpan.ContainsKey(row("ID_X").ToString) Then
                        YemekSepetiOptionsCarpan.Add(row("ID_X").ToString, Sabitler.CDec_(row("CARPAN")))
                    End If
                Next
            End If
        End If
    End Sub
    Public Sub Durdur() Implements Entegrasyon.IEntegrasyon.Durdur

    End Sub
    ''' <summary>
    ''' The message is marked handled before the Accepted update is sent. Only siparisId and
    ''' messageId are used, and a non-numeric ID is converted to 0 by CInt_. Two failed attempts
    ''' give False.
    ''' </summary>
    Public Function Kabul(ByVal siparisId As String, Optional ByVal kabulDakikasi As Integer = 30, Optional ByVal ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Kabul
        MesajiKapat(messageId)
        Dim id As Integer = Conv.CInt_(siparisId, 0)
        If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Accepted, "").In(OK, LIMIT) Then
            If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Accepted, "").In(OK, LIMIT) Then
                Return Task.FromResult(False)
            End If
        End If
        Return Task.FromResult(True)
    End Function
    Private Sub MesajiKapat(messageId As String)
        _client.MessageSuccessfulV2(authHeader, messageId)
    End Sub
    ''' <summary>
    ''' Follows the same pattern as Kabul, but sends Rejected with cancelDto.Ad as the reason text,
    ''' so cancelDto must not be Nothing.
    ''' </summary>
    Public Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Red
        Dim id As Integer = Conv.CInt_(siparisId, 0)
        _client.MessageSuccessfulV2(authHeader, messsageId)
        If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Rejected, cancelDto.Ad).In(OK, LIMIT) Then
            If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Rejected, cancelDto.Ad).In(OK, LIMIT) Then
                Return Task.FromResult(False)
            End If
        End If

        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Sends OnDelivery for the order with one retry; paketciId is not passed on.
    ''' </summary>
    Public Function Yolda(ByVal siparisId As String, Optional ByVal paketciId As Long = Nothing) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Yolda
        Dim id As Integer = Conv.CInt_(siparisId, 0)
        If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.OnDelivery, "").In(OK, LIMIT) Then
            If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.OnDelivery, "").In(OK, LIMIT) Then
                Return Task.FromResult(False)
            End If
        End If
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Sends Delivered with one retry and returns False only when both replies are neither OK nor
    ''' LIMIT.
    ''' </summary>
    Public Function TeslimEdildi(ByVal siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.TeslimEdildi
        Dim id As Integer = Conv.CInt_(siparisId, 0)
        If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Delivered, "").In(OK, LIMIT) Then
            If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Delivered, "").In(OK, LIMIT) Then
                Return Task.FromResult(False)
            End If
        End If
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Sends Cancelled with cancelBody.Ad as the reason, so cancelBody must not be Nothing.
    ''' </summary>
    Public Function Iptal(ByVal siparisId As String, ByVal cancelBody As CancelDto) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Iptal
        Dim id As Integer = Conv.CInt_(siparisId, 0)
        If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Cancelled, cancelBody.Ad).In(OK, LIMIT) Then
            If Not _client.UpdateOrder(authHeader, id, YS.OrderStates.Cancelled, cancelBody.Ad).In(OK, LIMIT) Then
                Return Task.FromResult(False)
            End If
        End If
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Returns True without contacting the service.
    ''' </summary>
    Public Function Hazirlaniyor(ByVal siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Hazirlaniyor
        Return Task.FromResult(True)
    End Function
    ''' <summary>
    ''' The restaurant-state calls make a single attempt and report True only on an exact "OK"
    ''' reply.
    ''' </summary>
    Public Function Ac() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Ac
        If _client.UpdateRestaurantState(authHeader, EntInfo.CatalogName, EntInfo.CategoryName, YS.RestaurantStates.Open) = "OK" Then
            Return Task.FromResult(True)
        End If
        Return Task.FromResult(False)
    End Function
    Public Function Kapat() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Kapat
        If _client.UpdateRestaurantState(authHeader, EntInfo.CatalogName, EntInfo.CategoryName, YS.RestaurantStates.Closed) = "OK" Then
            Return Task.FromResult(True)
        End If
        Return Task.FromResult(False)
    End Function
    Public Function Yogun() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Yogun
        If _client.UpdateRestaurantState(authHeader, EntInfo.CatalogName, EntInfo.CategoryName, YS.RestaurantStates.HugeDemand) = "OK" Then
            Return Task.FromResult(True)
        End If
        Return Task.FromResult(False)
    End Function
    ''' <summary>
    ''' Returns True without a service call; KuryeCagir relies on this result.
    ''' </summary>
    Public Function Hazirlandi(ByVal siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Runs one polling cycle. When there is no connection, nothing is fetched and the interval is
    ''' left as it is. Exceptions are logged and swallowed, and the Finally block still calls Basla,
    ''' so polling continues after any failure.
    ''' </summary>
    Private Async Sub Work(timer As Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet Then
                If Not HasProduct(EntFirma.YemekSepeti.ToString, EntInfo.Name) Then
                    Await SaveProducts()
                End If
                CarpanlariAl()
                Dim siparis = _client.GetMessageV2(authHeader)
                If SiparisVarmi(siparis) Then
                    Dim Info As New YemekSepetiInfo(EntInfo.Id)
                    If System.IO.File.Exists(FileName) Then
                        System.IO.File.Delete(FileName)
                    End If
                    ' GetOrder parses from the file path rather than the string, which is why the
                    ' message is written to disk first.
                    IO.File.WriteAllText(FileName, siparis)
                    Info.Order = YemekSepetiDto.Dtos.GetOrder(FileName)
                    If EntLog.Contains("Y") Then
                        siparis.ExToFile(Info.Order.Id.ToString, "YemekSepetiEski")
                    End If
                    ' When VarsaKabulet returns True the order is neither mapped nor shown, but
                    ' the shorter interval below still applies.
                    If Not VarsaKabulet(Info.Order.Id, Me) Then
                        Dim ysSiparis = Map(Info)
                        If YemekSepetiOtomatikPark Then
                            ' In automatic mode the order is saved directly. Otherwise the caller
                            ' screen opens with the customer phone and a CallerEntInfo carrying
                            ' the order, this instance and the timer.
                            Using kayit As OtomatiKayit = New OtomatiKayit(ysSiparis, Me)
                                kayit.Kaydet(30, True, True)
                            End Using
                        Else
                            CallerManeger.GetInstance.Open(ysSiparis.Custemer.CustomerPhone, True, New Point(), New Size(), 1, New CallerEntInfo(ysSiparis, Me, timer))
                        End If
                    End If
                    ' After a message, the next poll comes in 5 s in automatic mode and 10 s
                    ' otherwise. An interval of 31000 is left unchanged. With no message the
                    ' interval becomes 30 s.
                    If timer.Interval <> 31000 Then
                        If YemekSepetiOtomatikPark Then
                            timer.Interval = 5000
                        Else
                            timer.Interval = 10000
                        End If
                    End If
                Else
                    timer.Interval = 30000
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog("ManageEskiYemekSepeti").WriteError("BaslaAsync", ex)
        Finally
            _gidisSayisi += 1
            If _gidisSayisi Mod 3 = 0 Then
                ' The returned task is not awaited, so the status check runs alongside the
                ' restarted timer.
                GetStatus()
            End If
            Basla(timer)
        End Try
    End Sub

    ''' <summary>
    ''' Reports Open when IsRestaurantOpen says so. Otherwise it reads the detailed status. A closed
    ''' state the restaurant may lift, with "SORUNU" in the upper-cased description, triggers Ac,
    ''' and a successful Ac reports Open. Any other openable state also reports Open. Everything
    ''' else reports Close. An exception returns Fail without touching EntInfo.Status.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Try
            Dim rtRET = Await _client.IsRestaurantOpenAsync(authHeader, EntInfo.CatalogName, EntInfo.CategoryName)
            If rtRET.IsRestaurantOpenResult Then
                EntInfo.Status = EntegrasyonStatus.Open
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Open)
            Else
                Dim ret = Await _client.GetRestaurantStatusV2Async(authHeader, EntInfo.CatalogName, EntInfo.CategoryName)
                Dim rt = ret.GetRestaurantStatusV2Result
                If rt.CanBeOpenedByRestaurant AndAlso rt.StatusName = "Kapalı" AndAlso rt.StatusDescription.ToUpper.Contains("SORUNU") Then
                    Dim bRET = Await Ac()
                    If bRET Then
                        EntInfo.Status = EntegrasyonStatus.Open
                        Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Open)
                    End If
                ElseIf rt.CanBeOpenedByRestaurant AndAlso rt.StatusName <> "Kapalı" Then
                    EntInfo.Status = EntegrasyonStatus.Open
                    Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Open)
                End If
                EntInfo.Status = EntegrasyonStatus.Close
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Close)
            End If
        Catch ex As Exception
            Return ResultEntegrasyonStatus.Fail
        End Try
    End Function

    ''' <summary>
    ''' Writes the menu DataSet with its schema to a local XML file. Table 0 rows are then saved as
    ''' products and table 1 rows as options, with the option's Type in the description slot. The
    ''' method expects at least two tables and returns False when GetMenu gives Nothing.
    ''' </summary>
    Public Async Function SaveProducts() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.SaveProducts
        Dim dataSet = _client.GetMenu(authHeader)
        If Not IsNothing(dataSet) Then
            Dim streamWriter = New StreamWriter(Utility.Util.GetPath("YemekSepeti.xml"))
            dataSet.WriteXml(streamWriter, XmlWriteMode.WriteSchema)
            streamWriter.Close()
            Dim table = dataSet.Tables(0)
            Dim table2 = dataSet.Tables(1)
            For i As Integer = 0 To table.Rows.Count - 1
                Dim productId = table.Rows(i)("Id").ToString()
                Dim name As String = ReplaceTirnak(table.Rows(i)("Name").ToString())
                Dim price = BolgeselSayi(table.Rows(i)("Price").ToString())
                Dim title As String = ReplaceTirnak(table.Rows(i)("Title").ToString())
                Dim text As String = ReplaceTirnak(table.Rows(i)("Description").ToString())
                Dim saveProduct As New SaveProduct(productId, name, price, text, EntFirma.YemekSepeti, EntInfo.Name)
                saveProduct.Save()
            Next
            For j As Integer = 0 To table2.Rows.Count - 1
                Dim optionId = table2.Rows(j)("Id").ToString
                table2.Rows(j)("ProductId").ToString()
                Dim text As String = ReplaceTirnak(table2.Rows(j)("Name").ToString)
                Dim price = BolgeselSayi(table2.Rows(j)("Price").ToString)
                Dim name2 As String = ReplaceTirnak(table2.Rows(j)("Type").ToString())
                Dim saveProduct As New SaveProduct(optionId, text, price, name2, EntFirma.YemekSepeti, EntInfo.Name)
                saveProduct.Save()
            Next
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The reasons come from the local POS_IPTAL_SEBEBI table rather than the service, so the list
    ''' is the same for every orderId.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        Return DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)
    End Function
    ' Calling a courier sends the same "prepared" step as Hazirlandi, as the other integrations do.
    Public Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.KuryeCagir
        Return Hazirlandi(siparisId)
    End Function
End Class
