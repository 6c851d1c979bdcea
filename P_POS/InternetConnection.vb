''' <summary>
''' Process-wide connectivity check that pings a configured host and reuses a success for 30
''' seconds. It raises ConnectionChanged after every ping, but logs only when the state flips
''' between up and down. GetInstance creates the single instance under a lock, checking twice so
''' that later calls skip the lock.
''' </summary>
Public Class InternetConnection

    Private Shared ReadOnly Instancelock As New Object
    Private Shared _Instance As InternetConnection = Nothing
    Public Event ConnectionChanged(ByVal status As Boolean)

    Private _isConnet As Boolean
    Private _lastTrueTime As Date
    Public Shared Function GetInstance() As InternetConnection
        If _Instance Is Nothing Then
            SyncLock Instancelock
                If _Instance Is Nothing Then
                    _Instance = New InternetConnection()
                End If
            End SyncLock
        End If
        Return _Instance
    End Function

    Private Sub New()
        _isConnet = False
        _lastTrueTime = Now
    End Sub

    ''' <summary>
    ''' -1 means not yet checked, 0 down and 1 up; starting at -1 makes the first completed ping
    ''' write a log line.
    ''' </summary>
    Private _status As Integer = -1
    Private _oldStatus As Integer = -1
    Public Function IsConnededNet() As Boolean
        _oldStatus = _status
        ' When the OS reports no network, no ping or event happens, _status is unchanged and the
        ' last stored result is returned.
        If My.Computer.Network.IsAvailable = True Then
            ' A success less than 30 seconds old is reused without pinging and without raising the
            ' event.
            If _isConnet = True AndAlso DateDiff(DateInterval.Second, _lastTrueTime, Now) < 30 Then
                Return True
            End If
            Try
                _isConnet = False
                Dim myPing = New System.Net.NetworkInformation.Ping()
                ' The host comes from the PingAdresi app setting, and any exception from Send
                ' counts as disconnected.
                _isConnet = (myPing.Send(Configuration.ConfigurationManager.AppSettings("PingAdresi")).Status = System.Net.NetworkInformation.IPStatus.Success)

            Catch ex As Exception
                _isConnet = False
            End Try
            If _isConnet = True Then
                _lastTrueTime = Now
            End If
            RaiseEvent ConnectionChanged(_isConnet)
            _status = If(_isConnet = True, 1, 0)
        End If
        If _oldStatus <> _status Then
            If _status = 0 Then
                GetLog("InternetConnection").WriteLog("I N T E R N E T B A G L A N T I S I         Y O K")
            ElseIf _status = 1 Then
                GetLog("InternetConnection").WriteLog("I N T E R N E T B A G L A N T I S I         VAR")
            End If
        End If
        Return _isConnet
    End Function

End Class
