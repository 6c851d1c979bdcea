' Implements IHariciSiparis by reading login data from a JSON file in Start; the three status
' members throw NotImplementedException when called.
Imports Newtonsoft.Json
Imports System.IO

Public Class ManageTrendyol
    Implements IHariciSiparis

    Public Function Start() As Integer Implements IHariciSiparis.Start
        ' The relative path resolves against the current working directory. A missing file makes
        ' File.ReadAllText throw, and malformed JSON makes JsonConvert throw.
        Dim loginInfo = JsonConvert.DeserializeObject(Of List(Of TrendyolLoginInfo))(File.ReadAllText("Trendyol.json"))
    End Function

    Public Function SetStatusMagaza(status As HariciSiparisMagazaStatus) As Boolean Implements IHariciSiparis.SetStatusMagaza
        Throw New NotImplementedException()
    End Function

    Public Function GetStatusMagaza() As HariciSiparisMagazaStatus Implements IHariciSiparis.GetStatusMagaza
        Throw New NotImplementedException()
    End Function

    Public Function SetStatusSiparis(status As HariciSiparisSiparisStatus) As Boolean Implements IHariciSiparis.SetStatusSiparis
        Throw New NotImplementedException()
    End Function

End Class
