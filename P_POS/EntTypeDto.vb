Imports Extensions
Imports Entegrasyon

Public Class EntTypeDto

    ''' <summary>
    ''' Id is the key of the Pos_Ent_Firma row, and it is also the key passed to every
    ''' ManageEntegrasyon call, so one value ties the local row to its integration.
    ''' </summary>
    Private Property Id As Long
    Public Property Name As String
    Public Property Magaza As String
    Private Property Status As EntegrasyonStatus
    ''' <summary>
    ''' Status stays private, and StatusEnum shows its enum name as text; a row loaded with status 2
    ''' shows the name of EntegrasyonStatus.Busy.
    ''' </summary>
    Public ReadOnly Property StatusEnum As String
        Get
            Return Status.ToString()
        End Get
    End Property

    Sub New(id As Long, name As String, status As Integer, magaza As String)
        Me.Id = id
        Me.Name = name
        ' The integer is cast without any range check, so a value outside the enum is kept, and
        ' StatusEnum then shows the bare number.
        Me.Status = CType(status, EntegrasyonStatus)
        Me.Magaza = magaza
    End Sub

    ''' <summary>
    ''' The service is asked for the new state first; only when it reports success are the in-memory
    ''' status and Pos_Ent_Firma.Status updated, as 0 closed, 1 open, 2 busy. Closing needs the
    ''' user's confirmation, and declining returns False; otherwise the service's answer is
    ''' returned.
    ''' </summary>
    Public Async Function SetStatus(status As EntegrasyonStatus) As Task(Of Boolean)
        Dim controlStatus = status
        Dim _response As Boolean = False
        Select Case controlStatus
            Case EntegrasyonStatus.Closed
                Dim mayKapat = SorSoru("Bu entegrasyonu kapatmak istediğinize emin misiniz?", "Kapatma Onayı", 4, False, False, True, "EVET", "HAYIR", 0, False)
                If Not mayKapat Then Return False
                _response = Await ManageEntegrasyon.GetInstance.Kapat(Id)
                If _response Then
                    Me.Status = EntegrasyonStatus.Closed
                    DblLocal.SaveRow($"UPDATE Pos_Ent_Firma SET Status = 0 WHERE Id = {Me.Id}", True)
                    Dim EntAlan As IEntegrasyon = ManageEntegrasyon.GetInstance.GetEntagrasyon(Me.Id)
                    GetLog("ManageEntegrasyon").WriteError($"{KullaniciAd}{EntAlan.EntInfo.Name} : Entagrasyonu kapattı")
                End If
            Case EntegrasyonStatus.Open
                _response = Await ManageEntegrasyon.GetInstance.Ac(Id)
                If _response Then
                    Me.Status = EntegrasyonStatus.Open
                    DblLocal.SaveRow($"UPDATE Pos_Ent_Firma SET Status = 1 WHERE Id = {Me.Id}", True)
                End If
            Case EntegrasyonStatus.Busy
                _response = Await ManageEntegrasyon.GetInstance.Yogun(Id)
                If _response Then
                    Me.Status = EntegrasyonStatus.Busy
                    DblLocal.SaveRow($"UPDATE Pos_Ent_Firma SET Status = 2 WHERE Id = {Me.Id}", True)
                End If

        End Select
        Return _response
    End Function

    ''' <summary>
    ''' The status read from the service is kept and written back as its integer only when HasCheck
    ''' is set; otherwise the stored status is left as it was.
    ''' </summary>
    Public Async Function GetStatus() As Task
        Dim result = Await ManageEntegrasyon.GetInstance.GetStatus(Id)
        If result.HasCheck Then
            Me.Status = result.Status
            DblLocal.SaveRow($"UPDATE Pos_Ent_Firma SET Status = {Me.Status.ExEnumInt()} WHERE Id = {Me.Id}", True)
        End If
    End Function

    Public Async Function SaveProductsAsync() As Task(Of Boolean)
        Return Await ManageEntegrasyon.GetInstance.SaveProducts(Id)
    End Function

End Class
