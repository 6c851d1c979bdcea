Imports System.Configuration
Imports Extensions

Friend Class FactoryApiCari
    ''' <summary>
    ''' SetApi runs once, on the first GetInstance, so changes to the configuration afterwards are
    ''' not picked up.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of FactoryApiCari)(Function() New FactoryApiCari())

    Private Sub New()
        SetApi()
    End Sub


    ''' <summary>
    ''' Api becomes the ObbevexManage instance only when the ApiCari setting equals OBBEVEX in any letter
    ''' case and its Key is not empty. A missing setting, any other value, or any exception leaves
    ''' Api as Nothing.
    ''' </summary>
    Private Sub SetApi()
        Try
            Dim keyNode As String = ConfigurationManager.AppSettings("ApiCari")
            If IsNothing(keyNode) Then
                Api = Nothing
                Return
            End If
            Select Case keyNode.ToUpper
                Case "OBBEVEX"
                    Dim man As ObbevexManage = ObbevexManage.GetInstance
                    If man.Key.ExEmpty Then
                        Api = Nothing
                    Else
                        Api = man
                    End If
                Case Else
                    Api = Nothing
            End Select
        Catch ex As Exception
            Api = Nothing
        End Try

    End Sub
    Public Shared ReadOnly Property GetInstance As FactoryApiCari
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Nothing means no member-discount API is available, so callers must check for it.
    ''' </summary>
    Public Api As IApiCari
End Class
