' Reads and writes notes in POS_GECICI_NOTLAR that belong to a temporary POS document (POS_GECICI)
' and, optionally, to one of its lines (POS_GECICI_DETAY). Each note is tagged with a Tip.
' Instances are filled from a DataRow or built by NewSave, which sets the fields and calls Save;
' Save sends them through DataLayer and keeps the returned ID. The shared members query, update
' and delete rows directly through DblLocal with SQL built as text.
Imports System.Data.SqlClient
Imports System.Text

Public Class Notlar
    Private _id as Long
    Private _posGecici As Long
    Private _posGeciciDetay As Long
    Private _personelAd AS string
    Private _stokAd AS string
    Private _posNotTipi As Integer

    ''' <summary>
    ''' Stored as the integer POS_NOT_TIPI. DeleteIkram relies on IKRAM being 2.
    ''' </summary>
    Public Enum Tip
        IPTAL = 1
        IKRAM= 2
        BELGE_NOTU = 3
        MASA_TASIMA = 4
        CARI_FIS_NOTU= 5
        NORSATIA_PAKET_NOTU = 6
        YEMEK_SEPETI_NOTU= 7
        SIFRE_SOR = 8
        MASA_BOLME = 9
    End Enum

    Public Property Notu As String

    Public Sub New()
        _id = 0
        _posGecici = 0
        _posGeciciDetay = 0
        Notu = String.Empty
        _personelAd = String.Empty
        _stokAd = String.Empty
        _posNotTipi = Notlar.Tip.BELGE_NOTU
    End Sub

    Public Sub New(row As DataRow)
        BilgileriAl(row)
    End Sub

    Public Sub NewSave(ByVal posGeciciId As Long,ByVal posGeciciDetayId As Long ,ByVal gelenNot As String,ByVal urunAd As String  ,ByVal notTipi As Notlar.Tip)
        _posGecici= posGeciciId
        _posGeciciDetay = posGeciciDetayId
        Notu = gelenNot
        _stokAd = urunAd
        _posNotTipi = notTipi
        Save()
    End Sub

    ''' <summary>
    ''' This overload doesn't touch _posGeciciDetay or _stokAd, so they keep their current values,
    ''' which are 0 and empty on a fresh instance.
    ''' </summary>
    Public Sub NewSave(ByVal posGeciciId As Long ,  ByVal gelenNot As String,ByVal notTipi As Notlar.Tip)
        _posGecici= posGeciciId
        Notu = gelenNot
        _posNotTipi = notTipi
        Save()
    End Sub

    Private Sub BilgileriAl(ByVal row As DataRow)
        ' A Nothing row gives the same defaults as the parameterless constructor.
        If Not IsNothing(row) Then
            _id = Clng_(row("ID"), 0)
            _posGecici= Clng_(row("POS_GECICI"), 0)
            _posGeciciDetay= Clng_(row("POS_GECICI_DETAY"), 0)
            Notu = row("NOTU").ToString()
            _personelAd= row("PERSONEL").ToString()
            _stokAd = row("STOK").ToString()
            ' If the type can't be read, it becomes 0, which matches no Tip member.
            _posNotTipi = CInt_(row("POS_NOT_TIPI"), 0)
        Else
            _id = 0
            _posGecici = 0
            _posGeciciDetay = 0
            Notu = String.Empty
            _personelAd = String.Empty
            _stokAd = String.Empty
            _posNotTipi = Notlar.Tip.BELGE_NOTU
        End If
    End Sub

    Public Overrides Function ToString() As String
        ' Each non-empty part is followed by a space, and the stock name is appended untrimmed. An
        ' empty stock still adds one space, so Notu "Acele" with no staff or stock gives "Acele
        ' ".
        Return (If(Notu.Trim() <> "", Notu.Trim()+ " ", "")) + (If(_personelAd.Trim() <> "", _personelAd.Trim() + " ", "")) + (If(_stokAd.Trim() <> "", _stokAd + " ", " "))
    End Function
    

    Public Sub Save()
        ' A note without a parent document (id 0 or below) is never saved.
        If _posGecici > 0 Then
            ' Keys name the columns, and TABLO names the target table.
            Dim htbl As Hashtable= New Hashtable() From {
                {"ID", _id},
                {"POS_NOT_TIPI", _posNotTipi},
                {"POS_GECICI", _posGecici},
                {"POS_GECICI_DETAY", _posGeciciDetay},
                {"NOTU", Notu},
                {"PERSONEL", _personelAd},
                {"STOK", _stokAd},
                {"TABLO", "POS_GECICI_NOTLAR"},
                {"IS", "S"}
                }
            Dim ar As New ArrayList From {htbl}

            Using dl As New DataLayer()
                dl.Save(ar, "Notlar", Nothing)
                ' _id changes only on success; after a failed save it keeps its previous value.
                If dl.KayitDurumu.Hatavarmi = False Then
                    _id = dl.KayitDurumu.Id
                End If
            End Using
        End If
    End Sub

    Public Shared Sub Delete(ByVal posGeciciId As Long)
        ' Removes every note of the document, whatever its type.
        DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI="+posGeciciId.ToString(), True)
    End Sub

    Public Shared Sub Delete(ByVal posGeciciId As Long,  ByVal notTipi As Notlar.Tip)
        DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" + posGeciciId.ToString() +" AND POS_NOT_TIPI=" & CInt(notTipi), True)
    End Sub

    Public Shared Sub DeleteIkram(ByVal posGeciciDetayId As Long)
        DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI_DETAY=" + posGeciciDetayId.ToString() +" AND POS_NOT_TIPI=2", True)
    End Sub

    ''' <summary>
    ''' The new text is appended to the existing note of that type, with a space between; if the
    ''' existing note is blank, the new text replaces it. For example, "Az tuzlu" plus "Sıcak"
    ''' becomes "Az tuzlu Sıcak". Single quotes are doubled for the SQL literal. Returns False,
    ''' without inserting, when no such note exists.
    ''' </summary>
    Public Shared Function NotuGuncelle(ByVal posGeciciId as Long,  ByVal notTipi As Notlar.Tip, ByVal notu As string) as Boolean
        Dim dr As DataRow = DblLocal.GetRow("SELECT ID,NOTU FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId & " AND POS_NOT_TIPI=" & CInt(notTipi))
        If Not IsNothing(dr) Then
            Dim notText As String = If(dr("NOTU").ToString().Trim() = "", _
                                       notu, _
                                       dr("NOTU").ToString().Trim() + " " + notu)
            DblLocal.SaveRow("UPDATE POS_GECICI_NOTLAR SET NOTU = '"+ If(notText, "").Replace("'", "''") +"' WHERE ID=" + dr("ID").ToString(),true)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' kacSatir is ByRef and is never reset; it rises by one per emitted line, so it adds to
    ''' whatever count the caller passes in.
    ''' </summary>
    Public Shared Function GetNots(ByVal posGeciciId As Long, ByRef kacSatir As Single) As String
        Dim tmp As New StringBuilder()
        Using dt As DataTable = DblLocal.GetDataTable("EXEC POS_NOTLARI @POS_GECICI=" & posGeciciId)
            For Each dr As DataRow In dt.Rows
                Dim str As string = If(dr("NOTU").ToString().Trim() <> "", dr("NOTU").ToString().Trim() + " ", "") _
                                        +  If(dr("PERSONEL").ToString().Trim() <> "", dr("PERSONEL").ToString().Trim() + " ", "") _
                                        + If(dr("STOK").ToString().Trim() <> "", dr("STOK").ToString().Trim(), "")
                ' Rows whose combined text is blank, or only ":", produce no line and aren't
                ' counted.
                If str.Trim() <> String.Empty AndAlso str.Trim() <> ":" Then
                    tmp.Append(str + vbNewLine)
                    kacSatir += 1
                End If
            Next
        End Using
        Return tmp.ToString()
    End Function

    ''' <summary>
    ''' Returns the first BELGE_NOTU row as a Notlar, or Nothing when the document has none.
    ''' </summary>
    Public Shared Function GetNot(ByVal posGeciciId As Long ) As Notlar
        Using dt As DataTable = DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId)
            For Each dr As DataRow In dt.Rows
                If CInt_(dr("POS_NOT_TIPI"), 0) = Notlar.Tip.BELGE_NOTU Then
                    Return New Notlar(dr)
                End If
            Next
        End Using
        Return Nothing
    End Function

End Class
