' Remembers recent e-document outcomes in Utility.Cache so that senders can skip a document for a
' while. Long keys are turned into strings, so key 42 and "42" share one entry. Succes caches a
' real result with lifetime argument 5. Fatal caches a made-up failure, with ErrorCode -1 and a
' Uid that starts with "Ertelenmis Belge :", using lifetime argument 120. Has returns whatever
' result is cached.
Imports Utility

Public Class Erteleme

    ReadOnly Shared Lazy As New Lazy(Of Erteleme)(Function() New Erteleme)

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As Erteleme
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Sub Succes(key As Long, value As EbelgeDonus)
        Utility.Cache.Add(key.ToString, value, 5)
    End Sub
    Public Sub Succes(key As String, value As EbelgeDonus)
        Utility.Cache.Add(key.ToString, value, 5)
    End Sub
    Public Sub Fatal(key As Long, errorr As UtilityException)
        Utility.Cache.Add(key.ToString, New EbelgeDonus() With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr.Message}, 120)
    End Sub
    Public Sub Fatal(key As String, errorr As UtilityException)
        Utility.Cache.Add(key, New EbelgeDonus() With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr.Message}, 120)
    End Sub
    Public Sub Fatal(key As Long, errorr As String)
        Utility.Cache.Add(key.ToString, New EbelgeDonus() With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr}, 120)
    End Sub
    Public Sub Fatal(key As String, errorr As String)
        ' Only this overload also sets ErrorMesage; the other overloads leave it Nothing.
        Utility.Cache.Add(key.ToString, New EbelgeDonus() With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr, .ErrorMesage = errorr}, 120)
    End Sub

    Public Function Has(key As Long) As EbelgeDonus
        Dim data = Utility.Cache.GetCache(key.ToString)
        ' TryCast gives Nothing when the cached entry holds something other than an EbelgeDonus.
        If Not IsNothing(data) Then Return TryCast(data.Value, EbelgeDonus)
        Return Nothing
    End Function
    Public Function Has(key As String) As EbelgeDonus
        Dim data = Utility.Cache.GetCache(key)
        If Not IsNothing(data) Then Return TryCast(data.Value, EbelgeDonus)
        Return Nothing
    End Function
End Class
