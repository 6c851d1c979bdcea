Imports System.Configuration

''' <summary>
''' Base address of the Getir food API (Utility's copy of P_POS's GetirPath). The app setting
''' "getirPath" overrides it; otherwise the development gateway is used while the app secret is the
''' development placeholder, the live gateway after that.
''' </summary>
Public Module GetirPath
    Public Function GetGetirPath() As String
        Dim ayar = ConfigurationManager.AppSettings("getirPath")
        If ayar.NotEmpty Then Return ayar.TrimEnd("/"c)
        If (New GetirLooginInfo().appSecretKey.Trim = "YOUR_GETIR_DEVELOPMENT_APP_SECRET_KEY") Then
            Return "https://food-external-api-gateway.development.getirapi.com"
        End If
        Return "https://food-external-api-gateway.getirapi.com"
    End Function
End Module
