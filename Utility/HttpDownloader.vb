Imports System.ComponentModel
Imports System.Net.Cache
Imports System.Net
Imports System.IO
Imports System.Net.Security
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Public Class HttpDownloader
    Public Sub New(ByVal address As String, ByVal location As String)
        Me.DocumentUri = address
        Me.SavedFilePath = location
    End Sub

#Region "Properties"

    Private _active As Boolean

    Public ReadOnly Property IsActive() As Boolean
        Get
            Return _active
        End Get
    End Property

    Private _breakDef As Boolean

    Public ReadOnly Property IsBroken() As Boolean
        Get
            Return _breakDef
        End Get
    End Property

    ''' <summary>
    ''' Saves the Http document.
    ''' </summary>
    ''' <value>Uri value pointing to the document</value>
    ''' <remarks></remarks>
    Private _documentUri As Uri

    Public Property DocumentUri() As String
        Get
            Return _documentUri.ToString
        End Get
        Set(ByVal value As String)
            _documentUri = New Uri(value)
        End Set
    End Property

    ''' <summary>
    ''' Target file to save the http document to.
    ''' </summary>
    ''' <value>Writable file path.</value>
    ''' <remarks></remarks>
    Private _savedFilePath As String
    Public Property SavedFilePath() As String
        Get
            Return _savedFilePath
        End Get
        Set(ByVal value As String)
            _savedFilePath = value
        End Set
    End Property

    Private _requestCredentials As System.Net.ICredentials
    Public Property RequestCredentials() As System.Net.ICredentials
        Get
            Return Me._requestCredentials
        End Get
        Set(ByVal value As System.Net.ICredentials)
            Me._requestCredentials = value
        End Set
    End Property

#End Region

    Private _asyncOps As AsyncOperation

#Region "Events"

    Public Event DownloadProgress(ByVal sender As HttpDownloader, ByVal e As ProgressEventArgs)
    Public Event DownloadComplete(ByVal sender As HttpDownloader, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Protected Sub OnDownloadProgress(ByVal bReceived As Long, ByVal bTotal As Long)
        _asyncOps.Post(
          Sub(state As Object)
              Dim args As ProgressEventArgs = DirectCast(state, ProgressEventArgs)
              RaiseEvent DownloadProgress(Me, args)
          End Sub, New ProgressEventArgs(bReceived, bTotal, If(bTotal > 0, CalculatePercentage(bReceived, bTotal), 0), "Download Progress"))
    End Sub

    Protected Sub OnDownloadComplete(ByVal errorText As String, ByVal cancelled As Boolean)
        Dim ex As Exception = If(errorText <> Nothing, New Exception(errorText), Nothing)
        _asyncOps.PostOperationCompleted(
          Sub(state As Object)
              Dim args As System.ComponentModel.AsyncCompletedEventArgs = DirectCast(state, System.ComponentModel.AsyncCompletedEventArgs)
              ClearStatus()
              RaiseEvent DownloadComplete(Me, args)
          End Sub, New System.ComponentModel.AsyncCompletedEventArgs(ex, cancelled, Nothing))
    End Sub
#End Region

    Private Sub ClearStatus()
        _active = False
        _hasMoreData = False
        _breakDef = False
    End Sub

    ''' <summary>
    ''' Calculates a percentage.
    ''' </summary>
    ''' <param name="amountComplete">Amount of the task that is complete.</param>
    ''' <param name="totalAmount">Total amount of the task to complete.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculatePercentage(ByVal amountComplete As Double, ByVal totalAmount As Double) As Integer
        Return CInt((amountComplete / totalAmount) * 100)
    End Function


    Sub Download()
        If CheckActivity() Then
            Throw New InvalidOperationException(
                "A download is already in process " &
                "and multiple downloads on a single " &
                "HttpDownloader component are not supported.")
        End If
        ' Store the current synchronization context.
        ' This is the same as calling AsyncOperationManager.OperationStarted
        _asyncOps = AsyncOperationManager.CreateOperation(Nothing)

        ' Use the thread pool to call our worker method.
        ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf DownloadFileWorker))
    End Sub

    Sub StopDownload()
        _breakDef = True
    End Sub

    ' This is the thread pool's worker method.
    Private Sub DownloadFileWorker(ByVal obj As Object)
        ' Always raise a completion event.
        OnDownloadComplete(DownloadFileWorker(), _breakDef)
    End Sub

    ''' <summary>
    ''' Returns the error text of a failed request, or Nothing.
    ''' </summary>
    Private Function DownloadFileWorker() As String
        Dim chunkSize As Integer = 1024
        ' Create the request object using the document Uri.
        Dim webRequestDoc As HttpWebRequest = DirectCast(HttpWebRequest.Create(Me.DocumentUri), HttpWebRequest)

        ' If proxy should be used, assign to Web request.
        If _proxyServer <> "" Then
            webRequestDoc.Proxy = New WebProxy(_proxyServer, _proxyPort)
        End If
        If Not _requestCredentials Is Nothing Then
            webRequestDoc.Credentials = _requestCredentials
        End If
        ' Retrieve Response
        Try
            Using webResponseDoc As HttpWebResponse = DirectCast(webRequestDoc.GetResponse(), HttpWebResponse)
                ' This property needs to be assigned a value right after GetResponse.
                ' It is related to the "keep-alive" value from the http header.
                _hasMoreData = webResponseDoc.ContentLength > 0

                ' Retrieved file save here
                Using fileWriter As New FileStream(_savedFilePath, FileMode.Create)
                    Using httpWriter As Stream = webResponseDoc.GetResponseStream()

                        ' We'll assign all the data we read into this byte array.
                        Dim data(chunkSize) As Byte
                        ' The amount of data read is usually not the full amount,
                        ' assuming that we even specify the total amount we want to read.
                        ' So, enumerate through all of the data, one chunk at a time.
                        Dim totalBytesRead As Long = 0
                        Dim amountRead As Integer
                        Do
                            amountRead = httpWriter.Read(data, 0, chunkSize)
                            fileWriter.Write(data, 0, amountRead)
                            totalBytesRead += amountRead
                            Me.OnDownloadProgress(totalBytesRead, webResponseDoc.ContentLength)
                            Threading.Thread.Sleep(1000 \ 30) ' 30 fps
                            If _breakDef Then Return Nothing
                        Loop Until amountRead = 0
                    End Using
                End Using
            End Using
        Catch wEx As System.Net.WebException
            ' An error occurred, so it goes to the completed event
            Return wEx.Message
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks to see if a download is already in progress.
    ''' </summary>
    ''' <returns>Whether or not a download is active.</returns>
    ''' <remarks></remarks>
    Private Function CheckActivity() As Boolean
        SyncLock Me
            If _active Then
                Return True
            Else
                _active = True
                Return False
            End If
        End SyncLock
    End Function

#Region "Proxy"

    Private _proxyServer As String

    Public Property ProxyServer() As String
        Get
            Return _proxyServer
        End Get
        Set(ByVal value As String)
            _proxyServer = value
        End Set
    End Property

    Private _proxyPort As Integer

    Public Property ProxyPort() As Integer
        Get
            Return _proxyPort
        End Get
        Set(ByVal value As Integer)
            _proxyPort = value
        End Set
    End Property

#End Region

#Region "Advanced"

    Private _hasMoreData As Boolean
    ''' <summary>
    ''' Checks to see if there are more data to download.
    ''' </summary>
    ''' <value>Whether or not there is more data to be retrieved.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property HasMoreData() As Boolean
        Get
            Return _hasMoreData
        End Get
    End Property

#End Region

End Class

Public Class ProgressEventArgs
    Inherits System.EventArgs

    Public Sub New(ByVal bytesReceived As Long, ByVal bytesTotal As Long, ByVal progressPercentage As Integer, ByVal userToken As Object)
        _bytesReceived = bytesReceived
        _bytesTotal = bytesTotal
        _progressPercentage = progressPercentage
        _userToken = userToken
    End Sub

    Private _bytesTotal As Long
    Public ReadOnly Property BytesTotal() As Long
        Get
            Return _bytesTotal
        End Get
    End Property

    Private _bytesReceived As Long
    Public ReadOnly Property BytesReceived() As Long
        Get
            Return _bytesReceived
        End Get
    End Property

    Private _progressPercentage As Integer
    Public ReadOnly Property ProgressPercentage() As Integer
        Get
            Return _progressPercentage
        End Get
    End Property

    Private _userToken As Object
    Public ReadOnly Property UserToken() As Object
        Get
            Return _userToken
        End Get
    End Property

End Class
