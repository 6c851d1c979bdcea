' Talks to a SOAP integration service for one configured shop, using that shop's name and password
' as the auth header on every call. Wrappers are created lazily and cached on each shop entry. To
' read an order, it fetches the pending message batch as an XML string, writes it to a file and
' streams the file with an XmlReader. It then picks out the order whose MessageId matches and the
' product elements that follow it. Status updates send UpdateOrder with a state, retry once when
' the reply is not "OK", and show an error and return False after a second failure.
Imports System.Xml
Imports P_POS.YS

Public Class YemekSepet

    ''' <summary>
    ''' Both fields are built once in the constructor and reused by every call on this wrapper.
    ''' </summary>
    Private ReadOnly _client As IntegrationSoapClient
    Private ReadOnly _authHeader As AuthHeader

    ''' <summary>
    ''' The wrapper is stored on the shop entry itself, so later calls with the same index return
    ''' the same object. Callers must check for Nothing, which comes back after the error message is
    ''' shown.
    ''' </summary>
    Public Shared Function Instance(ByVal dukkanIndex As Integer) As YemekSepet

        ' Only an empty list or a missing entry is reported here. An index past the end of a non-empty list still
        ' throws.
        If Sabitler.YemekSepetiDukkans.Count > 0 Then
            Dim dukkan As YsDukkan = Sabitler.YemekSepetiDukkans(dukkanIndex)

            If Not IsNothing(dukkan) Then
                ' Credentials are copied into the read-only header when the wrapper is first
                ' created. Later changes to the entry's Name or Password do not reach an existing
                ' wrapper.
                If IsNothing(dukkan.Instance) Then
                    dukkan.Instance = New YemekSepet(dukkan)
                End If

                Instance = dukkan.Instance
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TANIM bilgileri bulunamadı ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Instance = Nothing
            End If
        Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TANIM bilgileri bulunamadı ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Instance = Nothing
        End If

    End Function

    Private Sub New(ByVal dukkan As YsDukkan)
        _client = New IntegrationSoapClient
        _authHeader = New AuthHeader() With {.UserName = dukkan.Name, .Password = dukkan.Password}
    End Sub

    ''' <summary>
    ''' Builds the same header by indexing the shop list twice. An out-of-range index throws before
    ''' any client call is made.
    ''' </summary>
    Private Sub New(ByVal dukkan As Integer)
        _client = New IntegrationSoapClient
        _authHeader = New AuthHeader() With {.UserName = Sabitler.YemekSepetiDukkans(dukkan).Name, .Password = Sabitler.YemekSepetiDukkans(dukkan).Password}
    End Sub


    ''' <summary>
    ''' Returns an empty YsSiparis when the service gives Nothing. It also returns a default-filled
    ''' one when no order in the batch has the requested MessageId.
    ''' </summary>
    Public Function FisIcerigi(ByVal messageId As Long) As YsSiparis
        Dim ys As New YsSiparis

        Dim xmlCevap As String = _client.GetMessageV2(_authHeader)
        If IsNothing(xmlCevap) Then Return ys

        ' This relative name resolves against the current working directory. GetFisIcerigi writes
        ' the same file, so the file always holds the latest fetched batch.
        Dim fileName As String = "ys.xml"
        If Not IO.File.Exists(fileName) Then
            IO.File.WriteAllText(fileName, xmlCevap)
        Else
            IO.File.Delete(fileName)
            IO.File.WriteAllText(fileName, xmlCevap)
        End If

        Dim siparisOkundu As Boolean = False

        ' Example: in a batch with orders whose MessageIds are 5, 7 and 9, a request for 7 skips
        ' order 5 and its products. It reads order 7 and its products, and stops at the start of
        ' order 9.
        Using reader As XmlReader = XmlReader.Create(fileName)
            While reader.Read()
                If reader.IsStartElement() Then
                    Select Case reader.Name
                        Case "order"
                            ' A second order element after the match ends the scan, so only
                            ' products between the matched order and the next order are collected.
                            If siparisOkundu = True Then Exit While

                            If (Sabitler.Clng_(reader("MessageId"), 0) = messageId) Then siparisOkundu = True

                            If siparisOkundu = False Then Continue While

                            ys.OrderId = Sabitler.CInt_(reader("Id"), 0)
                            ys.MessageId = Sabitler.CInt_(reader("MessageId"), 0)
                            ' The XmlReader indexer yields Nothing for an absent attribute, so
                            ' missing attributes leave these properties as Nothing rather than
                            ' throwing.
                            ys.RestaurantName = reader("RestaurantName")
                            ys.RestaurantCatalog = reader("RestaurantCatalog")
                            ys.RestaurantCategory = reader("RestaurantCategory")
                            ys.CustomerName = reader("CustomerName")
                            ys.CustomerId = reader("CustomerId")
                            ys.PaymentNote = reader("PaymentNote")
                            ys.OrderTotal = reader("OrderTotal")
                            ys.CustomerPhone = reader("CustomerPhone")
                            ys.CustomerPhone2 = reader("CustomerPhone2")
                            ys.City = reader("City")
                            ys.Region = reader("Region")
                            ys.Address = reader("Address")
                            ys.AddressDescription = reader("AddressDescription")
                            ys.OrderNote = reader("OrderNote")
                            ys.DeliveryTime = reader("DeliveryTime")

                        ' Product elements seen before any matching order are ignored because the
                        ' flag is still False.
                        Case "product"

                            If siparisOkundu = True Then
                                Dim ysUrun As New YsUrun With {
                                    .ProductId = reader("id"),
                                    .Name = reader("Name"),
                                    .Price = Sabitler.CDec_(reader("Price"), Decimal.Zero),
                                    .Quantity = Sabitler.CDec_(reader("Quantity"), Decimal.Zero),
                                    .Options = reader("Options"),
                                    .OptionIds = reader("OptionIds")
                                }

                                ys.Product.Add(ysUrun)
                            End If

                    End Select

                End If
            End While

        End Using


        Return ys

    End Function

    ''' <summary>
    ''' Acknowledges the message to the service through MessageSuccessful. It has no retry and no
    ''' error handling, so service exceptions reach the caller.
    ''' </summary>
    Public Sub MesajiKapat(ByVal messageId As Integer)
        _client.MessageSuccessful(_authHeader, messageId)
    End Sub

    ''' <summary>
    ''' Uses the same scan as FisIcerigi but keeps only the products. The list is empty when the
    ''' service returns Nothing or when no order matches.
    ''' </summary>
    Public Function GetFisIcerigi(ByVal messageId As Long) As List(Of YsUrun)
        Dim fisIcegi As New List(Of YsUrun)

        Dim xmlCevap As String = _client.GetMessageV2(_authHeader)
        If IsNothing(xmlCevap) Then Return fisIcegi

        Dim fileName As String = "ys.xml"
        If Not IO.File.Exists(fileName) Then
            IO.File.WriteAllText(fileName, xmlCevap)
        Else
            IO.File.Delete(fileName)
            IO.File.WriteAllText(fileName, xmlCevap)
        End If

        Dim siparisOkundu As Boolean = False

        Using reader As XmlReader = XmlReader.Create(fileName)
            While reader.Read()
                If reader.IsStartElement() Then
                    Select Case reader.Name
                        Case "order"
                            If siparisOkundu = True Then Exit While

                            If (Sabitler.Clng_(reader("MessageId"), 0) = messageId) Then
                                siparisOkundu = True
                            Else
                                ' Moves straight to the next Read, so a non-matching order element
                                ' contributes nothing.
                                Continue While
                            End If


                        Case "product"

                            If siparisOkundu = True Then
                                Dim ysUrun As New YsUrun With {
                                .ProductId = reader("id"),
                                .Name = reader("Name"),
                                .Price = Sabitler.CDec_(reader("Price"), Decimal.Zero),
                                .Quantity = Sabitler.CDec_(reader("Quantity"), Decimal.Zero),
                                .Options = reader("Options"),
                                .OptionIds = reader("OptionIds")
                            }

                                fisIcegi.Add(ysUrun)
                            End If

                    End Select

                End If
            End While

        End Using


        Return fisIcegi

    End Function

    Public Function TeslimEdildi(ByVal orderId As Integer) As Boolean
        ' Unlike the other status calls, a service exception here is caught, its message is shown
        ' and False is returned.
        Try

            ' A reply of Nothing compares as an empty string in Visual Basic, so it counts as a
            ' failure and triggers the single retry.
            Dim cevap As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Delivered, "")
            If Not cevap = "OK" Then
                cevap = _client.UpdateOrder(_authHeader, orderId, OrderStates.Delivered, "")
                If Not cevap = "OK" Then
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TESLIM EDILDI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti TESLIM EDILDI cevabı yollanamadı " & ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reports the order as out for delivery with an empty reason. An exception from the client
    ''' propagates to the caller, unlike in TeslimEdildi.
    ''' </summary>
    Public Function YolaCikti(ByVal orderId As Integer) As Boolean
        Dim cevap As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.OnDelivery, "")
        If Not cevap = "OK" Then

            cevap = _client.UpdateOrder(_authHeader, orderId, OrderStates.OnDelivery, "")
            If Not cevap = "OK" Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti YOLA CIKTI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reports the order as accepted, using the same one-retry rule. It shows the error message
    ''' only after the second non-OK reply.
    ''' </summary>
    Public Function KabulEdildi(ByVal orderId As Integer) As Boolean

        Dim cevap As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Accepted, "")
        If Not cevap = "OK" Then
            cevap = _client.UpdateOrder(_authHeader, orderId, OrderStates.Accepted, "")
            If Not cevap = "OK" Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti KABUL cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The message is acknowledged before the rejection is sent, so it stays acknowledged even if
    ''' both UpdateOrder attempts fail. If the acknowledgement throws, no rejection is sent.
    ''' </summary>
    Public Function RedEdildi(ByVal orderId As Integer, ByVal mesajId As Integer, ByVal sebep As String) As Boolean
        _client.MessageSuccessful(_authHeader, mesajId)

        ' The caller's reason text is passed through unchanged on both the first attempt and the
        ' retry.
        Dim cevap As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Rejected, sebep)
        If Not cevap = "OK" Then
            cevap = _client.UpdateOrder(_authHeader, orderId, OrderStates.Rejected, sebep)
            If Not cevap = "OK" Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Yemek sepeti RED cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        End If
        Return True
    End Function

End Class
