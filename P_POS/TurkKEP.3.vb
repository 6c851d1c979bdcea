''' <summary>
''' Exposes one shared instance through GetInstance; its SendArsiv throws NotImplementedException on
''' every call, so no archive invoice can be sent through this class.
''' </summary>
Public Class TurkKep
    Implements IEfatura

#Region "Definitions"


    Private Shared ReadOnly Instance As New TurkKep()

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As TurkKep
        Get
            Return Instance
        End Get
    End Property

#End Region

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer, firmaKisaKodu As String) As EbelgeDonus Implements IEfatura.SendArsiv
        Throw New NotImplementedException()
    End Function
End Class
