Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Receives and broadcasts short ASCII messages on UDP port 5000. The socket is bound when the
''' object is created, so if a second instance or another program already holds port 5000,
''' construction throws a SocketException.
''' </summary>
Public Class UDPer
    Private Const PORT_NUMBER As Integer = 5000
    Private ReadOnly _udp As New UdpClient(PORT_NUMBER)

    Public Event NumaraGeldi(ByVal numara As String)

    Public Sub Start()
        ' Start the listening process
        StartListening()
    End Sub


    Public Sub Stopp()
        Try
            _udp.Close()
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Only one receive is pending at a time. Receive re-arms it after each datagram, so Start
    ''' needs to be called just once to begin the loop.
    ''' </summary>
    Private Sub StartListening()
        ' Begin receiving datagrams
        _udp.BeginReceive(New AsyncCallback(AddressOf Receive), New Object())
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so NumaraGeldi handlers also run off the UI thread.
    ''' </summary>
    Private Sub Receive(ByVal ar As IAsyncResult)
        ' ReSharper disable once RedundantAssignment
        Dim ip = New IPEndPoint(IPAddress.Any, PORT_NUMBER)

        ' Retrieves the message and the remote ip that sent the message

        ' ReSharper disable once JoinDeclarationAndInitializer
        Dim bytes As Byte()
        Try
            bytes = _udp.EndReceive(ar, ip)
        Catch ex As ObjectDisposedException
            ' After Stopp closes the socket, EndReceive throws ObjectDisposedException, which ends
            ' the loop without re-arming.
            Return
        End Try

        ' Non-ASCII bytes decode as question marks. An empty message raises no event, but
        ' listening continues.
        Dim message As String = Encoding.ASCII.GetString(bytes)

        Try
            If message.ExNotEmpty Then
                RaiseEvent NumaraGeldi(message)
            End If
        Catch
        End Try

        Try
            StartListening()
        Catch ex As ObjectDisposedException
            ' Stopp closed the socket while this datagram was handled, so the loop ends here.
        End Try
    End Sub


    ''' <summary>
    ''' Sends to the broadcast address on the same port, so every listener on the local network
    ''' segment can receive it.
    ''' </summary>
    Public Sub Send(ByVal message As String)
        ' UDP does not need a connection
        ' Create a new client for each message
        Dim client = New UdpClient

        ' Construct the end point
        Dim send_end_point = New IPEndPoint(IPAddress.Parse("255.255.255.255"), PORT_NUMBER)

        ' Convert the message to a byte array
        Dim send_buffer = Encoding.ASCII.GetBytes(message)

        ' Send the message
        Try
            client.Send(send_buffer, send_buffer.Length, send_end_point)
        Finally
            ' The client is closed right after sending, so each message uses its own socket.
            client.Close()
        End Try

    End Sub

End Class
