' Loads a LooginInfo from the JSON in the burdanbi app setting once, through a lazily created
' singleton guarded by a lock, and records in Tanimli whether reading the setting failed.
Imports System.Configuration
Imports Newtonsoft.Json
Public Class LooginInfo

    Public Property e As String
    Public Property s As Integer
    Public Property t As String
    Public Property p As String
    Public Property c As String
    ''' <summary>
    ''' Newtonsoft sets only the properties present in the JSON, so this default remains when u is
    ''' missing.
    ''' </summary>
    Public Property u As String = "site.burdanbi.com:33103"
End Class
Public Class LoginModel
    Public LoginInfo As LooginInfo
    Public Tanimli As Boolean = True
    Private Sub New()
        Try
            ' A missing setting makes ToString throw, so the catch leaves LoginInfo Nothing and
            ' Tanimli False.
            Dim json As String = ConfigurationManager.AppSettings("burdanbi").ToString()
            If json.NotEmpty() Then
                LoginInfo = JsonConvert.DeserializeObject(Of LooginInfo)(json)
            End If

        Catch ex As Exception
            LoginInfo = Nothing
            Tanimli = False
        End Try


    End Sub
    Private Shared _instance As LoginModel
    Private Shared ReadOnly [Lock] As Object = New Object()
    Public Shared ReadOnly Property GetInstance As LoginModel
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New LoginModel()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
End Class
