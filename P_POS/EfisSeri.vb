Imports Extensions.Extensions


''' <summary>
''' Derives the four yearly series prefixes for a PC from its rank in PC_AD and makes sure each
''' prefix has a sequence.
''' </summary>
Public Class EfisSeri

    Sub New()

    End Sub
    ''' <summary>
    ''' Prefixes are computed and their sequences created in the LOCAL database before
    ''' PC_AD_E_SERINO_GUNCELLE stores them on the server for the given id. A failed lookup throws
    ''' out of GetSeriNo before anything is saved.
    ''' </summary>
    Public Sub AddPcAdEbelgeSerino(id As Long)
        Dim Seri As EBelgeSeriNolar = GetSeriNo()
        DblServer.SaveRow("PC_AD_E_SERINO_GUNCELLE @ID=" & id & ",@EFATURA='" & Seri.Efatura & "',@EARSIV='" & Seri.Earsiv & "',@EIRSALIYE='" & Seri.Eirsaliye & "',@ADISYON='" & Seri.Adisyon & "'")
    End Sub
    Private Function GetSeriNo() As EBelgeSeriNolar
        Dim Seri As New EBelgeSeriNolar
        ' ROW_NUMBER over ID gives each PC a 1-based rank. The current PcKod is matched with its
        ' single quotes doubled.
        Using dtPcKod = DblServer.GetDataTable("WITH SIRAVER AS(SELECT ROW_NUMBER() OVER(ORDER BY ID ASC) AS SIRA,KOD FROM PC_AD) SELECT * FROM SIRAVER WHERE KOD='" & Replace(PcKod, "'", "''") & "'")
            If dtPcKod.NotNothing Then
                Dim SeriList = OlusturulabilecekEbelgeBayraklari()
                Dim Sira As Integer = CInt_(dtPcKod.Value.Rows(0)("SIRA"))
                ' Each document type reads the sorted code list at the rank plus a fixed offset,
                ' so each type gets its own code per PC. For example, rank 3 uses indexes 3,
                ' 11253, 17003 and 19003, each followed by the four-digit year.
                Seri.Efatura = SeriList(Sira) & Date.Now.Year
                CreateFaturaSequens(Seri.Efatura)
                Seri.Earsiv = SeriList(Sira + 11250) & Date.Now.Year
                CreateFaturaSequens(Seri.Earsiv)
                Seri.Eirsaliye = SeriList(Sira + 17000) & Date.Now.Year
                CreateFaturaSequens(Seri.Eirsaliye)
                Seri.Adisyon = SeriList(Sira + 19000) & Date.Now.Year   'POS a ait seri
                CreateFaturaSequens(Seri.Adisyon)   'POS tarafından adisyon seri oluşturulmayacak ama bu satır eklenerek, sonradan ister pos istersede Destek oluşturulabilir
            Else
                Throw New Exception(dtPcKod.ErrorMessage)
            End If
        End Using
        Return Seri
    End Function

    ''' <summary>
    ''' Builds every three-character combination whose first character is not a digit; Contains
    ''' skips duplicates.
    ''' </summary>
    Private Function OlusturulabilecekEbelgeBayraklari() As DevExpress.XtraRichEdit.Utils.SortedList(Of String)
        Dim str As List(Of String) = New List(Of String) From {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9",
                                                               "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "0", "P", "R", "S", "T", "U", "V", "Y", "Z"}

        Dim SereList As DevExpress.XtraRichEdit.Utils.SortedList(Of String) = New DevExpress.XtraRichEdit.Utils.SortedList(Of String)

        For i As Integer = 0 To str.Count - 1
            For j As Integer = 0 To str.Count - 1
                For k As Integer = 0 To str.Count - 1
                    Dim ABC As String = str(i).Trim & str(j).Trim & str(k).Trim
                    If Not IsNumeric(Mid(ABC, 1, 1)) Then 'ilk karakteri string olansların
                        If Not SereList.Contains(ABC) Then
                            SereList.Add(ABC)
                        End If
                    End If
                Next
            Next
        Next

        Return SereList
    End Function

    Private Sub CreateFaturaSequens(name As String)
        ' The int sequence, starting at 1 with no cache, is created only when no sequence object
        ' of that name exists, so repeated calls create it once.
        If Not DblLocal.HasResult("SELECT name FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[" & name & "]') AND type = N'SO'").Value Then
            DblLocal.SaveRow("CREATE SEQUENCE [dbo].[" & name & "] AS [int] START WITH 1 INCREMENT BY 1 MINVALUE 1 MAXVALUE 2147483647 NO CACHE")   'SEQUENCE OLUŞTUR
        End If
    End Sub

End Class
