' Yap runs seven numbered stored procedures in turn for this PC's id, stopping at the first whose
' SaveRow reports failure.
Imports System.Collections

Public Class EskiPosBilgileriniSil

    Public Sub Yap()
        Dim sql As String
        Dim sqlParam As New Hashtable From _
            {{"PC_ID", Sabitler.PcId}}

        For i = 1 To 7
            sql = "POS_60_GUNDEN_ONCEKI_VERILERI_SIL_" & i
            If Not Sabitler.DblLocal.SaveRow(sql, sqlParam) Then Exit For
        Next
    End Sub

End Class
