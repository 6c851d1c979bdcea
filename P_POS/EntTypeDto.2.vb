' Holds one integration record's id, name, store and status, and changes or refreshes that status
' through the ManageEntegrasyon singleton. A status change is first requested there, and only when
' that call returns True is the in-memory status updated and the Pos_Ent_Firma row rewritten with
' 0, 1 or 2. GetStatus stores a fetched status the same way when its HasCheck is set.
Imports Entegrasyon
Imports Extensions

Public Class EntTypeDto

    Private Property Id As Long
    Public Property Name As String
    Public Property Magaza As String
    Private Property Status As EntegrasyonStatus
    Public ReadOnly Property StatusEnum As String
        Get
            Return Status.ToString
        End Get
    End Property
    Public Sub New(idValue As Long, nameValue As String, statusValue As Integer, magazaValue As String)
        Me.Id = idValue
        Me.Name = nameValue
        ' CType keeps any integer as is, so a number with no named member appears in StatusEnum as
        ' its digits, for example 7 gives "7".
        Me.Status = CType(statusValue, EntegrasyonStatus)
        Me.Magaza = magazaValue
    End Sub

    Public Async Function SetStatus(yeniStatus As EntegrasyonStatus) As Threading.Tasks.Task(Of Boolean)
        Dim sonuc As Boolean = False
        ' Any other requested status leaves sonuc False and changes nothing.
        Select Case yeniStatus
            Case EntegrasyonStatus.Kapali
                sonuc = Await ManageEntegrasyon.GetInstance.Kapat(Id)
                If sonuc = True Then
                    Status = EntegrasyonStatus.Kapali
                    Sabitler.DblLocal.SaveRow("UPDATE Pos_Ent_Firma SET Status = 0 WHERE Id = " & Id, True)
                End If
            Case EntegrasyonStatus.Aktif
                sonuc = Await ManageEntegrasyon.GetInstance.Ac(Id)
                If sonuc = True Then
                    Status = EntegrasyonStatus.Aktif
                    Sabitler.DblLocal.SaveRow("UPDATE Pos_Ent_Firma SET Status = 1 WHERE Id = " & Id, True)
                End If
            Case EntegrasyonStatus.Yogun
                sonuc = Await ManageEntegrasyon.GetInstance.Yogun(Id)
                If sonuc Then
                    Status = EntegrasyonStatus.Yogun
                    Sabitler.DblLocal.SaveRow("UPDATE Pos_Ent_Firma SET Status = 2 WHERE Id = " & Id, True)
                End If
        End Select
        Return sonuc
    End Function

    Public Async Function GetStatus() As Threading.Tasks.Task
        Dim Result = Await ManageEntegrasyon.GetInstance.GetStatus(Id)
        ' When HasCheck is False, the cached status and the table row stay unchanged.
        If Result.HasCheck = True Then
            Status = Result.Status
            Sabitler.DblLocal.SaveRow("UPDATE Pos_Ent_Firma SET Status = " & Status.ExEnumInt & " WHERE Id = " & Id, True)
        End If
    End Function
    Public Async Function SaveProductsAsync() As Threading.Tasks.Task(Of Boolean)
        ' Changes no local status or table row.
        Return Await ManageEntegrasyon.GetInstance.SaveProducts(Id)
    End Function
End Class
