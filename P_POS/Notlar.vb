Public Class Notlar

    ''' <summary>
    ''' The numbers are what gets stored in POS_NOT_TIPI. The list is not in numeric order: ONAY is
    ''' 14 and TESLIM is 15. The values 3, 10, 17 and 23 are also written as plain numbers in the
    ''' queries below, so changing any of them means editing those queries too.
    ''' </summary>
    Public Enum Tip
        IPTAL = 1
        IKRAM = 2
        BELGE_NOTU = 3
        MASA_TASIMA = 4
        CARI_FIS_NOTU = 5
        NORSATIA_PAKET_NOTU = 6
        YEMEK_SEPETI_NOTU = 7
        SIFRE_SOR = 8
        MASA_BOLME = 9
        TAHSILAT = 10
        BURDANBI_NOTU = 11
        GETIR = 12
        TRENDYOL = 13
        TESLIM = 15
        ONAY = 14
        MIGROS = 16
        PELNOVAN = 17
        PUAN = 18
        HEDIYE_CEKI = 19
        KUPON = 20
        CAGRI_NO = 21
        PARA_USTU = 22
        ESKI_FIS_NO = 23
    End Enum

    Private _id As Long = 0
    Private _posGecici As Long = 0
    Private _posGeciciDetay As Long = 0
    Private _personelAd As String = String.Empty
    Private _stokAd As String = String.Empty
    ''' <summary>
    ''' A note whose type is never set is stored as BELGE_NOTU (3).
    ''' </summary>
    Private _posNotTipi As Int32 = Tip.BELGE_NOTU
    Public Property Notu As String = String.Empty

    Public ReadOnly Property NotTipi() As Int32
        Get
            Return (_posNotTipi)
        End Get
    End Property

    ''' <summary>
    ''' This setter is write-only, so the value is read back through NotTipi.
    ''' </summary>
    Public WriteOnly Property SetNotTipi As Int32
        Set(ByVal Value As Int32)
            _posNotTipi = Value
        End Set
    End Property

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passing Nothing gives a blank note of type BELGE_NOTU, the same result as the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        BilgileriAl(row)
    End Sub
#End Region

    ''' <summary>
    ''' This fills the fields and saves at once. _id is not reset, so an instance that was saved
    ''' before passes its earlier ID to Save again.
    ''' </summary>
    Public Sub NewSave(ByVal posGeciciId As Long, ByVal posGeciciDetayId As Long, ByVal gelenNot As String, ByVal urunAd As String, ByVal notTipi As Tip)
        _posGecici = posGeciciId
        _posGeciciDetay = posGeciciDetayId
        Notu = gelenNot
        _stokAd = urunAd
        _posNotTipi = notTipi
        Save()
    End Sub

    ''' <summary>
    ''' The detail line and product name are left as they were, which is 0 and empty on a fresh
    ''' instance.
    ''' </summary>
    Public Sub NewSave(ByVal posGeciciId As Long, ByVal gelenNot As String, ByVal notTipi As Tip)
        _posGecici = posGeciciId
        Notu = gelenNot
        _posNotTipi = notTipi
        Save()
    End Sub

    ''' <summary>
    ''' This only prepares the fields and does not save; the caller must call Save to store the
    ''' note.
    ''' </summary>
    Public Sub NewPelnovan(ByVal posGeciciId As Long)
        _posGecici = posGeciciId
        _posNotTipi = Tip.PELNOVAN
    End Sub

    Private Sub BilgileriAl(ByVal row As DataRow)
        If IsNothing(row) = False Then
            Me._id = Sabitler.Clng_(row.Item("ID"), 0L)
            Me._posGecici = Sabitler.Clng_(row.Item("POS_GECICI"), 0L)
            Me._posGeciciDetay = Sabitler.Clng_(row.Item("POS_GECICI_DETAY"), 0L)
            Me.Notu = row.Item("NOTU").ToString
            Me._personelAd = row.Item("PERSONEL").ToString
            Me._stokAd = row.Item("STOK").ToString
            ' The fallback type here is 0, while a Nothing row gets BELGE_NOTU (3).
            Me._posNotTipi = Sabitler.CInt_(row.Item("POS_NOT_TIPI"), 0)
        Else
            Me._id = 0
            Me._posGecici = 0
            Me._posGeciciDetay = 0
            Me.Notu = String.Empty
            Me._personelAd = String.Empty
            Me._stokAd = String.Empty
            Me._posNotTipi = Tip.BELGE_NOTU
        End If
    End Sub

    ''' <summary>
    ''' The note, staff name and product name are joined with a space after each non-blank part. A
    ''' blank product name still adds one space, and the product name is not trimmed. For example,
    ''' "Az" with staff "Ali" and no product gives "Az Ali  ".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim yazilacakNot As String
        yazilacakNot = (If(String.IsNullOrWhiteSpace(Me.Notu) = False, Me.Notu.Trim & " ", "")) &
                       (If(String.IsNullOrWhiteSpace(Me._personelAd) = False, Me._personelAd.Trim & " ", "")) &
                       (If(String.IsNullOrWhiteSpace(Me._stokAd) = False, Me._stokAd & " ", " "))
        Return yazilacakNot
    End Function


    Public Sub Save()
        ' Without a positive receipt id nothing is written, and _id keeps its old value.
        If _posGecici <= 0 Then Exit Sub
        Dim hs As New Hashtable
        hs.Add("ID", _id)
        hs.Add("POS_NOT_TIPI", _posNotTipi)
        hs.Add("POS_GECICI", _posGecici)
        hs.Add("POS_GECICI_DETAY", _posGeciciDetay)
        hs.Add("NOTU", Notu)
        hs.Add("PERSONEL", _personelAd)
        hs.Add("STOK", _stokAd)
        ' TABLO names the target table and travels in the same Hashtable as the column values.
        hs.Add("TABLO", "POS_GECICI_NOTLAR")
        hs.Add("IS", "S")
        Dim al As New ArrayList
        al.Add(hs)
        Using ldl As New LocalDataLayer
            ldl.Save(al, "Notlar", Nothing)
            ' The new ID is copied only when the save reports no error.
            If (ldl.KayitDurumu.Hatavarmi = False) Then
                _id = ldl.KayitDurumu.Id
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This removes every note of the receipt; the overloads below also filter by type. The Tip and
    ''' Int32 versions build the same SQL, because the enum is concatenated as its number.
    ''' </summary>
    Public Shared Sub Delete(ByVal posGeciciId As Long)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString, True)
    End Sub

    Public Shared Sub Delete(ByVal posGeciciId As Long, ByVal notTipi As Tip)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString & " AND POS_NOT_TIPI=" & notTipi, True)
    End Sub

    Public Shared Sub Delete(ByVal posGeciciId As Long, ByVal notTipi As Int32)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString & " AND POS_NOT_TIPI=" & notTipi, True)
    End Sub

    ''' <summary>
    ''' This is keyed on the receipt detail line, not the receipt, so only that line's treat notes
    ''' go.
    ''' </summary>
    Public Shared Sub DeleteIkram(ByVal posGeciciDetayId As Long)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI_DETAY=" & posGeciciDetayId.ToString & " AND POS_NOT_TIPI=" & Tip.IKRAM, True)
    End Sub

    Public Shared Sub DeleteEskiFisNo(ByVal posGeciciId As Long)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString & " AND POS_NOT_TIPI=" & Tip.ESKI_FIS_NO, True)
    End Sub

    ''' <summary>
    ''' The new text is appended to the receipt's existing note of this type. For example, an old
    ''' "A" and a new "B" become "A B", while a new " A " trims to "A", equals the old note and
    ''' writes nothing. The function returns True whenever a row exists, even if nothing changed. It
    ''' returns False when there is no row, and then the caller has to create the note, for example
    ''' with NewSave.
    ''' </summary>
    Public Shared Function NotuGuncelle(ByVal posGeciciId As Long, ByVal notTipi As Notlar.Tip, ByVal yeniNot As String) As Boolean
        Dim row As DataRow = Sabitler.DblLocal.GetRow("SELECT ID,NOTU FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId & " AND POS_NOT_TIPI=" & notTipi)
        If IsNothing(row) = False Then
            Dim eskiNot As String = row.Item("NOTU").ToString.Trim
            If eskiNot <> yeniNot.Trim Then 'Eger bastaki bosluk, araki bosluk ise bu guncellemeyi yapma.
                Dim guncelNot As String
                guncelNot = If((String.IsNullOrWhiteSpace(eskiNot)) = True, yeniNot, (eskiNot + " " + yeniNot))
                ' Single quotes are doubled so the text stays inside the SQL literal.
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_NOTLAR SET NOTU = '" + guncelNot.Replace("'", "''") + "' WHERE ID=" & row.Item("ID").ToString, True)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each row from POS_NOTLARI becomes one line ending in CRLF. No rows gives an empty string.
    ''' </summary>
    Public Shared Function GetNots(ByVal posGeciciId As Long) As String
        Dim yazilacakNot As String
        Dim yazilacakNotlar = New Text.StringBuilder
        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_NOTLARI @POS_GECICI=" & posGeciciId)
            If dt.NotNothing Then
                For Each row As DataRow In dt.Value.Rows
                    yazilacakNot = (If(String.IsNullOrWhiteSpace(row.Item("NOTU").ToString) = False, row.Item("NOTU").ToString.Trim & " ", "")) &
                                   (If(String.IsNullOrWhiteSpace(row.Item("PERSONEL").ToString) = False, row.Item("PERSONEL").ToString.Trim & " ", "")) &
                                   (If(String.IsNullOrWhiteSpace(row.Item("STOK").ToString) = False, row.Item("STOK").ToString.Trim, ""))
                    ' Rows whose text is only a colon are dropped.
                    If yazilacakNot.ExNotEmpty() AndAlso yazilacakNot.Trim <> ":" Then
                        yazilacakNotlar.Append(yazilacakNot & vbCrLf)
                    End If
                Next
            End If
        End Using
        Return yazilacakNotlar.ToString
    End Function

    ''' <summary>
    ''' Only the first type-3 row is used. Nothing is returned when there is none.
    ''' </summary>
    Public Shared Function GetBelgeNotu(ByVal posGeciciId As Long) As Notlar
        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 3 AND POS_GECICI=" & posGeciciId)
            If dt.NotNothing Then
                Return New Notlar(dt.Value.Rows(0))
            End If
        End Using
        Return Nothing
    End Function

    Public Shared Function GetEskiFisId(ByVal posGeciciId As Long) As String
        ' This returns the text of the receipt's type-23 note.
        Return Sabitler.DblLocal.GetString("SELECT  NOTU FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 23 AND POS_GECICI=" & posGeciciId)
    End Function

    Public Shared Function GetTahsilatNotu(ByVal posGeciciId As Long) As Notlar
        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 10 AND POS_GECICI=" & posGeciciId)
            If dt.NotNothing Then
                Return New Notlar(dt.Value.Rows(0))
            End If
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike the other getters, this never returns Nothing. With no stored row it gives an unsaved
    ''' PELNOVAN note with ID 0.
    ''' </summary>
    Public Shared Function GetPelnovanNotu(ByVal posGeciciId As Long) As Notlar

        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 17 AND POS_GECICI=" & posGeciciId)
            If dt.NotNothing Then
                Return New Notlar(dt.Value.Rows(0))
            End If
        End Using
        Dim nt As New Notlar
        nt.NewPelnovan(posGeciciId)
        Return nt
    End Function

End Class
