''' <summary>
''' Declares a store status enum and an order status enum, both with explicit values from 0, and an
''' interface for starting, setting and reading them.
''' </summary>
Public Enum HariciSiparisMagazaStatus
    Acik = 0
    Kapali = 1
    Yogun = 2
End Enum

Public Enum HariciSiparisSiparisStatus
    Onaylandi = 0
    Hazirlandi = 1
    Yolda = 2
End Enum

Public Interface IHariciSiparis
    Function Start() As Integer
    Function SetStatusMagaza(status As HariciSiparisMagazaStatus) As Boolean
    Function GetStatusMagaza() As HariciSiparisMagazaStatus
    Function SetStatusSiparis(status As HariciSiparisSiparisStatus) As Boolean
End Interface
