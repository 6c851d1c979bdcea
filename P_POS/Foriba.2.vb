''' <summary>
''' Exposes one shared instance through GetInstance, whose SendArsiv throws NotImplementedException
''' on every call, so no archive invoice is sent through it.
''' </summary>
Public Class Foriba
    Implements IEfatura

    Private Shared ReadOnly Instance As New Foriba()

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As Foriba
        Get
            Return Instance
        End Get
    End Property

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer, firmaKisaKodu As String) As EbelgeDonus Implements IEfatura.SendArsiv
        Throw New NotImplementedException()
    End Function
End Class
