Imports P_POS
Namespace Global.QUALALIA
''' <summary>
''' Plain holder pairing an IP string with a MAC string.
''' </summary>
Class IpAndMac
    Public Property Ip As String
    Public Property Mac As String
End Class
End Namespace
