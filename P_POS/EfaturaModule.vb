' Stores each acceptance-status code and its text in E_FATURA_KABUL_DURUMU, inserting a row only
' when that ID is not already present.
Imports System.Collections.Generic

Module EfaturaModule

    Private ReadOnly Kodlar As New List(Of Integer)


    Public Sub EfaturaStatusSave(ByVal code As Integer, ByVal aciklama As String)
        If Not Kodlar.Contains(code) Then
            If Not Sabitler.DblLocal.HasResult("SELECT ID FROM E_FATURA_KABUL_DURUMU WHERE ID=" & code).Value Then
                ' The text is cut to 99 characters and its single quotes become spaces before
                ' being spliced into the SQL.
                Sabitler.DblLocal.SaveRow("INSERT INTO E_FATURA_KABUL_DURUMU(ID,AD)VALUES(" & code & ", '" & Replace(Mid(aciklama, 1, 99), "'", " ") & "')", True)
            End If
            ' The code is cached even when the row already existed, so repeat calls skip the
            ' database.
            Kodlar.Add(code)
        End If

    End Sub
End Module
