' Assigns each terminal four e-document serial prefixes (e-invoice, e-archive, e-waybill, receipt)
' and makes sure a numbering sequence exists for each. AddPcAdEbelgeSerino calls GetSeriNo, which
' looks up the terminal's 1-based rank among PC_AD rows on the server. It uses that rank to pick
' three-character codes from a generated list and appends the current year to each. As each prefix
' is built, it creates a local SQL sequence of the same name. EBelgeSeriNolar carries the four
' prefixes and checks that each still has the seven-character prefix-plus-current-year form.
Imports Utility
Imports DevExpress.XtraRichEdit.Utils
Imports Extensions

Public Class EfisSeri

    Public Sub AddPcAdEbelgeSerino(id As Long)
        ' GetSeriNo runs first and creates the local sequences, so the sequences exist even if the
        ' server update below fails.
        Dim seriNolar As EBelgeSeriNolar = GetSeriNo()

        DblServer.SaveRow("PC_AD_E_SERINO_GUNCELLE @ID=" & id & ",@EFATURA='" & seriNolar.Efatura & "',@EARSIV='" & seriNolar.Earsiv & "',@EIRSALIYE='" & seriNolar.Eirsaliye & "',@ADISYON='" & seriNolar.Adisyon & "'")
    End Sub

    Private Function GetSeriNo() As EBelgeSeriNolar

        Dim result = New EBelgeSeriNolar()

        ' ROW_NUMBER ordered by ID gives this terminal its rank; quotes in PcKod are doubled so
        ' the code stays a valid SQL literal.
        Using tbl As ResultDataTable = DblServer.GetDataTable("WITH SIRAVER AS(SELECT ROW_NUMBER() OVER(ORDER BY ID ASC) AS SIRA,KOD FROM PC_AD) SELECT * FROM SIRAVER WHERE KOD='" & Replace(PcKod, "'", "''") & "'")
            If tbl.NotNothing Then
                Dim list As SortedList(Of String) = OlusturulabilecekEbelgeBayraklari()

                Dim sira As Integer = CInt_(tbl.Value.Rows(0)("SIRA"), 0)

                result.Efatura = list(sira) & Date.Now.Year
                CreateFaturaSequens(result.Efatura)

                ' Each document type shifts the rank by its own fixed offset, so the same terminal
                ' draws its four codes from different positions in the list; the list must hold
                ' more than sira + 19000 entries.
                result.Earsiv = list(sira + 11250) & Date.Now.Year
                CreateFaturaSequens(result.Earsiv)

                result.Eirsaliye = list(sira + 17000) & Date.Now.Year
                CreateFaturaSequens(result.Eirsaliye)

                result.Adisyon = list(sira + 19000) & Date.Now.Year
                CreateFaturaSequens(result.Adisyon)

            Else
                Throw New Exception(tbl.ErrorMessage())
            End If
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Builds every three-character combination of the alphabet entries, in loop order, keeping
    ''' only those whose first character is not a digit; Contains skips combinations already added.
    ''' </summary>
    Private Function OlusturulabilecekEbelgeBayraklari() As SortedList(Of String)
        Dim alphabet = New List(Of String) From {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "0", "P", "R", "S", "T", "U", "V", "Y", "Z"}
        Dim list = New SortedList(Of String)
        For i = 0 To alphabet.Count - 1
            For j = 0 To alphabet.Count - 1
                For k = 0 To alphabet.Count - 1
                    Dim str As String = alphabet(i).Trim() & alphabet(j).Trim() & alphabet(k).Trim()

                    If Not IsNumeric(Mid(str, 1, 1)) AndAlso Not list.Contains(str) Then
                        list.Add(str)
                    End If
                Next
            Next
        Next

        Return list
    End Function

    Private Sub CreateFaturaSequens(name As String)
        ' A sequence is an sys.objects row of type SO, so an existing sequence is left alone and
        ' its current number is kept.
        If Not DblLocal.HasResult($"SELECT name FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{name}]') AND type = N'SO'").Value Then
            DblLocal.SaveRow($"CREATE SEQUENCE [dbo].[{name}] AS [int] START WITH 1 INCREMENT BY 1 MINVALUE 1 MAXVALUE 2147483647 NO CACHE")
        End If
    End Sub

End Class

Public Class EBelgeSeriNolar
    Public Efatura As String
    Public Earsiv As String
    Public Eirsaliye As String
    Public Adisyon As String


    Function VerifyEfaturaPrefix() As Boolean
        Return Verify(Efatura)
    End Function

    Function VerifyAdisyonPrefix() As Boolean
        Return Verify(Adisyon)
    End Function

    Function VerifyEarsivPrefix() As Boolean
        Return Verify(Earsiv)
    End Function

    Function VerifyEirsaliyePrefix() As Boolean
        Return Verify(Eirsaliye)
    End Function

    ''' <summary>
    ''' A valid prefix has seven characters, and characters four to seven must be the current year,
    ''' so a prefix built in an earlier year fails.
    ''' </summary>
    Private Function Verify(value As String) As Boolean
        If value.ExEmpty() Then Return False
        If value.ToString().Length <> 7 Then Return False

        Dim yil As String = Mid(value.ToString, 4, 4)

        If Not IsNumeric(yil) Then Return False

        If CInt(yil) <> Date.Now.Year Then Return False

        Return True
    End Function
End Class
