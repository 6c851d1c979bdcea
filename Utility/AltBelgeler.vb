' Fills IrsaliyeList and SiparisList for one fisId from two stored procedures. Each pass is
' skipped when its EConst flag (IrsaliyeGitmez, SiparisGitmez) is set. The Irsaliye pass must run
' first, because the IDs of its accepted rows are added to the ID list that the Siparis query
' receives. Both lists start empty and stay empty when a pass is skipped or returns no row with a
' BELGENO.
Imports System.Data
Public Class AltBelgeler

    Public IrsaliyeList As List(Of Irsaliye)
    Public SiparisList As List(Of Siparis)

    Public Class Irsaliye
        Public BelgeNo As String
        Public Tarih As DateTime
    End Class

    Public Class Siparis
        Public BelgeNo As String
        Public Tarih As DateTime
    End Class

    Public Sub New(ByVal fisId As Int64)

        Me.IrsaliyeList = New List(Of Irsaliye)
        Me.SiparisList = New List(Of Siparis)

        ' Id starts as the receipt's own ID and grows into a comma-separated list: with fisId 100
        ' and Irsaliye rows with ID 7 and 9, it becomes "100,7,9".
        Dim Id As String = fisId.ToString
        Dim sorgu As String

        If Not EConst.GetInstance.IrsaliyeGitmez Then
            sorgu = "EXEC E_FATURA_IRSALIYE_BILGILERI @ID=" & fisId
            Dim irsaliyeTable As DataTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
            If irsaliyeTable.Rows.Count > 0 Then
                For Each irsaliyeRow As DataRow In irsaliyeTable.Rows
                    Dim belgeNo As String = irsaliyeRow("BELGENO").ToString
                    If belgeNo.NotEmpty Then
                        ' A row with an empty BELGENO is skipped entirely, so its ID never reaches
                        ' the Siparis query.
                        Id &= "," & irsaliyeRow("ID").ToString
                        Me.IrsaliyeList.Add(New Irsaliye With {.BelgeNo = belgeNo, .Tarih = irsaliyeRow("FIS_TARIHI")})
                    End If
                Next
            End If
        End If

        If EConst.GetInstance.SiparisGitmez = False Then
            ' Id is sent as one quoted string; when the Irsaliye pass was skipped, it holds only
            ' fisId.
            sorgu = "EXEC E_FATURA_SIPARIS_BILGILERI @ID='" & Id & "'"
            Dim siparisTable As DataTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
            If siparisTable.Rows.Count > 0 Then
                For Each siparisRow As DataRow In siparisTable.Rows
                    Dim belgeNo As String = siparisRow("BELGENO").ToString
                    If belgeNo.NotEmpty Then
                        Me.SiparisList.Add(New Siparis With {.BelgeNo = belgeNo, .Tarih = siparisRow("FIS_TARIHI")})
                    End If
                Next
            End If
        End If

    End Sub

End Class
