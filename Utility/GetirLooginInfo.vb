''' <summary>
''' Request body posted as JSON to auth/login; restaurantSecretKey is filled in from configuration.
''' </summary>
Public Class GetirLooginInfo
    Public appSecretKey As String = "YOUR_APP_SECRET_KEY"
    Public restaurantSecretKey As String
End Class
