Imports System.Configuration

Public Class FactoryBankaPos

    ''' <summary>
    ''' Cached after the first call, so configuration changes need a restart.
    ''' </summary>
    Private Shared _instance As IBankaPos = Nothing
    Public Shared Function GetInstance() As IBankaPos

        If Not IsNothing(_instance) Then
            Return _instance
        End If
        Dim model As String = String.Empty
        If Not IsNothing(ConfigurationManager.AppSettings("BankaPosModel")) Then
            model = ConfigurationManager.AppSettings("BankaPosModel").ToUpper()
        End If

        ' The setting is upper-cased, so any casing of SYBENO matches; a missing or other value
        ' gives BosBankaPos.
        If model = "SYBENO" Then
            _instance = SybenoBankaPosManage.GetInstance
        Else
            _instance = New BosBankaPos

        End If
        Return _instance

    End Function
End Class
