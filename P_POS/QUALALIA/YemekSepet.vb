Imports P_POS
Imports System.IO
Imports System.Xml
Imports QUALALIA.YS

Namespace Global.QUALALIA
''' <summary>
''' Sends order status updates for one shop's account through the SOAP client. Any update that fails
''' twice is kept in _basarisizCevaplar until BasarisizCevaplariYenidenGonder resends it or a later
''' update for the same order succeeds.
''' </summary>
Public Class YemekSepet

    Private ReadOnly _client As New IntegrationSoapClient
    ''' <summary>
    ''' Left as Nothing when the Long constructor finds no shop with the given Id.
    ''' </summary>
    Private ReadOnly _authHeader As AuthHeader

    ''' <summary>
    ''' Both replies count as success. This means a limit reply also clears the order's queued
    ''' entries.
    ''' </summary>
    Private Const OK As String = "OK", LIMIT As String = "Order Update Limit Exceeded"

    ''' <summary>
    ''' Replaced, not edited in place, after each removal pass. Removal always happens after the
    ''' loop, because changing the list during the For Each would throw.
    ''' </summary>
    Private _basarisizCevaplar As New List(Of BasarisizCevap)

    ''' <summary>
    ''' A matching shop's instance is created once and cached on that shop. If no Id matches, each
    ''' call builds a new instance that is not cached.
    ''' </summary>
    Public Shared Function Instance(dukkanIndex As Long) As YemekSepet
        If Sabitler.YemekSepetiDukkans.Count > 0 Then
            For Each d In Sabitler.YemekSepetiDukkans
                If d.Id = dukkanIndex Then
                    If IsNothing(d.Instance) Then
                        d.Instance = New YemekSepet(d)
                    End If
                    Return d.Instance
                End If
            Next

            Return New YemekSepet(dukkanIndex)
        Else
            ' With no shops defined, callers get Nothing and must check for it.
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti TANIM bilgileri bulunamadı ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Entries already marked earlier in the same pass are skipped. An entry is sent while
    ''' DenemeSayisi is 0 or more and is decremented after each try. For example, a count of 2 gives
    ''' sends at 2, 1 and 0, and the entry is dropped at -1 without a send.
    ''' </summary>
    Public Sub BasarisizCevaplariYenidenGonder()
        Dim basarililar As New List(Of BasarisizCevap)
        For Each c In _basarisizCevaplar
            If Not basarililar.Contains(c) Then
                If c.DenemeSayisi >= 0 Then
                    Dim response = _client.UpdateOrder(_authHeader, c.OrderId, c.OrderState, "")
                    If response = OK OrElse response = LIMIT Then
                        ' A success also marks the same order's earlier entries, so an older state
                        ' is not resent after a newer one.
                        RemoveCevap(c, basarililar)
                    End If
                    c.DenemeSayisi -= 1
                Else
                    ' Expired entries take their earlier entries for the same order with them.
                    RemoveCevap(c, basarililar)
                End If
            End If
        Next

        If basarililar.Count > 0 Then
            _basarisizCevaplar = _basarisizCevaplar.Except(basarililar).ToList()
        End If
    End Sub

    Private Sub RemoveCevap(cevap As BasarisizCevap, basarililar As List(Of BasarisizCevap))
        ' Marks every queued entry of the same order whose Sira is at most this one's. For
        ' example, with entries at Sira 1 and 2 for order 7, passing Sira 2 marks both, while
        ' passing Sira 1 marks only the first.
        basarililar.AddRange(_basarisizCevaplar.Where(Function(item As BasarisizCevap) cevap.OrderId = item.OrderId).Where(Function(item As BasarisizCevap) item.Sira <= cevap.Sira))
    End Sub

    ''' <summary>
    ''' Calling RemoveCevap on each entry for the order means the highest Sira covers them all, so
    ''' the order leaves the queue completely.
    ''' </summary>
    Private Sub BasarisizCevaplardanSil(orderId As Integer)
        Dim basarililar As New List(Of BasarisizCevap)
        For Each c In _basarisizCevaplar
            If Not basarililar.Contains(c) Then
                If c.OrderId = orderId Then
                    RemoveCevap(c, basarililar)
                End If
            End If
        Next

        If basarililar.Count > 0 Then
            _basarisizCevaplar = _basarisizCevaplar.Except(basarililar).ToList()
        End If
    End Sub

    Private Sub New(dukkan As YsDukkan)
        _authHeader = New AuthHeader With {
            .UserName = dukkan.Name,
            .Password = dukkan.Password
        }
    End Sub

    Private Sub New(dukkan As Long)
        ' SingleOrDefault throws if two shops share the Id.
        Dim dkn = Sabitler.YemekSepetiDukkans.Where(Function(d) d.Id = dukkan).SingleOrDefault()
        If Not IsNothing(dkn) Then
            _authHeader = New AuthHeader With {
                .UserName = dkn.Name,
                .Password = dkn.Password
            }
        End If
    End Sub


    Public Sub MesajiKapat(messageId As String)
        _client.MessageSuccessfulV2(_authHeader, messageId)
    End Sub

    ''' <summary>
    ''' GetMessageV2 is called without messageId, so the list is filled only if the returned XML
    ''' contains an order whose MessageId attribute matches. Otherwise it is empty. The XML is saved
    ''' to ys.xml in the working directory and then parsed.
    ''' </summary>
    Public Function GetFisIcerigi(messageId As String) As List(Of YsUrun)
        Dim urunler As New List(Of YsUrun)
        Dim fc = _client.GetMessageV2(_authHeader)
        If Not IsNothing(fc) Then
            If Not File.Exists("ys.xml") Then
                File.WriteAllText("ys.xml", fc)
            Else
                File.Delete("ys.xml")
                File.WriteAllText("ys.xml", fc)
            End If

            Dim basla As Boolean = False
            Using reader = XmlReader.Create("ys.xml")
                While reader.Read()
                    If reader.IsStartElement() Then
                        Select Case reader.Name
                            Case "order"
                                ' Products are collected from the matching order up to the next
                                ' order element.
                                If basla Then Exit While
                                If reader("MessageId").ToString() = messageId Then
                                    basla = True
                                End If
                                Continue While
                            ' An empty Case exits the Select, so product elements reach the If
                            ' basla block below. Case Else skips every other element.
                            Case "product"
                            Case Else
                                Continue While
                        End Select

                        If basla Then
                            ' Price and Quantity fall back to 0 when they cannot be converted.
                            Dim urn As New YsUrun With {
                                .ProductId = reader("id"),
                                .Name = reader("Name"),
                                .Price = Sabitler.CDec_(reader("Price"), 0),
                                .Quantity = Sabitler.CDec_(reader("Quantity"), 0),
                                .Options = reader("Options"),
                                .OptionIds = reader("OptionIds")
                            }
                            urunler.Add(urn)
                        End If
                    End If
                End While
            End Using
        End If
        ' Also empty when the service returns Nothing.
        Return urunler
    End Function

    ''' <summary>
    ''' Tries Accepted twice. If both fail, it queues the state, shows an error and returns False. A
    ''' success clears the order's queue. An exception returns False without queueing anything or
    ''' showing a message.
    ''' </summary>
    Public Function KabulEdildi(orderId As Integer) As Boolean
        Try
            Dim result As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Accepted, "")
            If Not result.In(OK, LIMIT) Then
                result = _client.UpdateOrder(_authHeader, orderId, OrderStates.Accepted, "")
            End If
            If Not result.In(OK, LIMIT) Then
                ' DenemeSayisi and Sira are not set here.
                _basarisizCevaplar.Add(New KabulEdildi With {
                    .OrderId = orderId,
                    .OrderState = OrderStates.Accepted
                })
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti KABUL cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
            BasarisizCevaplardanSil(orderId)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as KabulEdildi, with OnDelivery.
    ''' </summary>
    Public Function YolaCikti(orderId As Integer) As Boolean
        Try
            Dim result As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.OnDelivery, "")
            If Not result.In(OK, LIMIT) Then
                result = _client.UpdateOrder(_authHeader, orderId, OrderStates.OnDelivery, "")
            End If
            If Not result.In(OK, LIMIT) Then
                _basarisizCevaplar.Add(New YolaCikti With {
                    .OrderId = orderId,
                    .OrderState = OrderStates.OnDelivery
                })
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti YOLA CIKTI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
            BasarisizCevaplardanSil(orderId)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as KabulEdildi, with Delivered.
    ''' </summary>
    Public Function TeslimEdildi(orderId As Integer) As Boolean
        Try
            Dim result As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Delivered, "")

            If Not result.In(OK, LIMIT) Then
                result = _client.UpdateOrder(_authHeader, orderId, OrderStates.Delivered, "")
            End If

            If Not result.In(OK, LIMIT) Then
                _basarisizCevaplar.Add(New TeslimEdildi With {
                    .OrderId = orderId,
                    .OrderState = OrderStates.Delivered
                })

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti TESLIM EDILDI cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
            BasarisizCevaplardanSil(orderId)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The message is acknowledged before the rejection is sent, so it stays closed even if the
    ''' update fails. Unlike the other state methods, an exception here also queues the state and
    ''' shows the error.
    ''' </summary>
    Public Function RedEdildi(orderId As Integer, mesajId As String, sebep As String) As Boolean
        Try
            _client.MessageSuccessfulV2(_authHeader, mesajId)
            Dim result As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Rejected, sebep)

            If Not result.In(OK, LIMIT) Then
                result = _client.UpdateOrder(_authHeader, orderId, OrderStates.Rejected, sebep)
            End If

            If Not result.In(OK, LIMIT) Then
                _basarisizCevaplar.Add(New RedEdildi With {
                    .OrderId = orderId,
                    .OrderState = OrderStates.Rejected
                })

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti RED cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
            BasarisizCevaplardanSil(orderId)
            Return True
        Catch ex As Exception
            _basarisizCevaplar.Add(New RedEdildi With {
                .OrderId = orderId,
                .OrderState = OrderStates.Rejected
            })
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti RED cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as KabulEdildi, with Cancelled and the reason text passed to both tries.
    ''' </summary>
    Public Function Iptal(orderId As Integer, sebep As String) As Boolean
        Try
            Dim result As String = _client.UpdateOrder(_authHeader, orderId, OrderStates.Cancelled, sebep)

            If Not result.In(OK, LIMIT) Then
                result = _client.UpdateOrder(_authHeader, orderId, OrderStates.Cancelled, sebep)
            End If

            If Not result.In(OK, LIMIT) Then
                _basarisizCevaplar.Add(New IptalEdildi With {
                    .OrderId = orderId,
                    .OrderState = OrderStates.Cancelled
                })
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Yemek sepeti Iptal cevabı yollanamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
            BasarisizCevaplardanSil(orderId)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
