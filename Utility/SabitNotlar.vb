''' <summary>
''' Fixed notes from E_FATURA_NOT, loaded once per process and shared.
''' </summary>
Public Class SabitNotlar

    Public Notlar As List(Of String)

    Private Shared _instance As SabitNotlar
    Private Shared ReadOnly Lock As Object = New Object()
    Public Shared ReadOnly Property GetInstance As SabitNotlar
        Get
            ' The lock keeps concurrent first calls from building two instances and querying
            ' twice.
            SyncLock Lock
                If IsNothing(_instance) Then
                    ' Later changes to E_FATURA_NOT are not picked up while this instance lives.
                    _instance = New SabitNotlar()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()

        Notlar = New List(Of String)

        Dim tabl As DataTable
        Dim sorgu As String

        sorgu = "SELECT ACIKLAMA FROM E_FATURA_NOT"
        tabl = DataLayer.GetInstance.GetDataTable(sorgu).Value
        Using tabl
            If tabl IsNot Nothing AndAlso tabl.Rows.Count > 0 Then
                For Each row As DataRow In tabl.Rows
                    ' Empty notes are skipped; duplicates are kept, unlike the user-defined notes.
                    If row("ACIKLAMA").ToString.NotEmpty Then
                        Notlar.Add(row("ACIKLAMA").ToString)
                    End If
                Next
            End If
        End Using
    End Sub

End Class
