' Models one note row of the POS_GECICI_NOTLAR table: a note tied to a POS_GECICI record,
' optionally to one of its detail records, with a numeric type taken from Tip or the raw value 17.
' Instances are filled from a DataRow or set up by NewSave, which assigns keys, text and type and
' then calls Save to write the row through LocalDataLayer. The shared methods work on the local
' database with SQL strings they build. They delete notes by record and type, append text to an
' existing note, and gather all notes of a record through the POS_NOTLARI procedure. They also
' fetch the note of type 3, 10 or 17.
Imports System.Text
Imports Extensions
Public Class Notlar

  ''' <summary>
  ''' Values are stored as POS_NOT_TIPI. They are not listed in numeric order (ONAY = 14 comes after
  ''' TESLIM = 15), and 17 has no member here.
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
  End Enum

  ''' <summary>
  ''' Starts at 0 and is replaced by the id LocalDataLayer reports after a save that ends without
  ''' error.
  ''' </summary>
  Private _id As Int64 = 0
  Private _posGecici As Int64 = 0
  Private _posGeciciDetay As Int64 = 0

  Public Property Notu As String = String.Empty
  Private _personelAd As String = String.Empty
  Private _stokAd As String = String.Empty

  ''' <summary>
  ''' Starts as 3 (BELGE_NOTU). Only the Save path stores it; NewSave and NewPelnovan overwrite it.
  ''' </summary>
  Private _posNotTipi As Int32 = 3

  Public ReadOnly Property NotTipi As Int32
    Get
      Return _posNotTipi
    End Get
  End Property

  ''' <summary>
  ''' Changes only the stored type. Nothing is written until Save is called.
  ''' </summary>
  Public WriteOnly Property SetNotTipi As Int32
    Set(value As Int32)
      _posNotTipi = value
    End Set
  End Property


  Sub New()

  End Sub

  ''' <summary>
  ''' A Nothing row is accepted and leaves the default values, with type BELGE_NOTU.
  ''' </summary>
  Sub New(row As DataRow)
    BilgileriAl(row)
  End Sub

  ''' <summary>
  ''' The staff name is not set here, so it keeps its current value (empty on a new instance). The
  ''' enum converts to its number when assigned to the Int32 field.
  ''' </summary>
  Sub NewSave(posGeciciId As Int64, posGeciciDetayId As Int64, gelenNot As String, urunAd As String, notTipi As Notlar.Tip)
    _posGecici = posGeciciId
    _posGeciciDetay = posGeciciDetayId
    Notu = gelenNot
    _stokAd = urunAd
    _posNotTipi = notTipi
    Save()
  End Sub

  ''' <summary>
  ''' Posgeçici kaydına ait notu kaydetmek için kullanılır.
  ''' </summary>
  Sub NewSave(posGeciciId As Int64, gelenNot As String, notTipi As Tip)
    ' Detail id and stock name keep their current values, which are 0 and empty on a new instance.
    _posGecici = posGeciciId
    Notu = gelenNot
    _posNotTipi = notTipi
    Save()
  End Sub
  ''' <summary>
  ''' Tahsilat Anında Paro Girmek İçin Kullanılıyor.
  ''' </summary>
  Sub NewPelnovan(posGeciciId As Int64)
    _posGecici = posGeciciId
    ' Type 17 has no member in Tip, so GetPelnovanNotu and the Int32 Delete overload use the raw
    ' number. This method does not save.
    _posNotTipi = 17
  End Sub

  Private Sub BilgileriAl(row As DataRow)
    If (Not IsNothing(row)) Then
      ' Columns are read through Sabitler.CLng_/CInt_ with 0 as the fallback argument. Text
      ' columns use ToString, so a DBNull value becomes an empty string.
      _id = Sabitler.CLng_(row("ID"), 0)
      _posGecici = Sabitler.CLng_(row("POS_GECICI"), 0)
      _posGeciciDetay = Sabitler.CLng_(row("POS_GECICI_DETAY"), 0)
      Notu = row("NOTU").ToString()
      _personelAd = row("PERSONEL").ToString()
      _stokAd = row("STOK").ToString()
      _posNotTipi = Sabitler.CInt_(row("POS_NOT_TIPI"), 0)
    Else
      _id = 0
      _posGecici = 0
      _posGeciciDetay = 0
      Notu = String.Empty
      _personelAd = String.Empty
      _stokAd = String.Empty
      _posNotTipi = Tip.BELGE_NOTU
    End If
  End Sub
  ''' <summary>
  ''' Joins the trimmed note, the trimmed staff name and the untrimmed stock name, each followed by
  ''' a space. A blank stock name still adds one space, so the result always ends in a space. For
  ''' example, note "  spicy ", blank staff and stock "Soup" give "spicy Soup ".
  ''' </summary>
  Overrides Function ToString() As String
    Return If(Not String.IsNullOrWhiteSpace(Notu), Notu.Trim() & " ", "") & _
           If(Not String.IsNullOrWhiteSpace(_personelAd), _personelAd.Trim() & " ", "") & _
           If(Not String.IsNullOrWhiteSpace(_stokAd), _stokAd & " ", " ")
  End Function

  Sub Save()
    ' Without a positive record id nothing is written and _id stays unchanged.
    If (_posGecici > 0) Then
      ' The TABLO and IS entries travel with the column values in the same table handed to
      ' LocalDataLayer.Save.
      Dim h As New Hashtable From {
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

      Dim hl As New ArrayList From {h}

      Using dl As New LocalDataLayer
        dl.Save(hl, NameOf(Notlar), Nothing)
        ' On an error the failure stays in dl.KayitDurumu and is not raised here. _id simply keeps
        ' its old value.
        If (Not dl.KayitDurumu.Hatavarmi) Then
          _id = dl.KayitDurumu.Id
        End If
      End Using
    End If
  End Sub

  ''' <summary>
  ''' Removes every note of the record, whatever its type.
  ''' </summary>
  Public Shared Sub Delete(posGeciciId As Int64)
    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString(), True)
  End Sub
  Public Shared Sub Delete(posGeciciId As Int64, notTipi As Tip)
    ' CStr on the enum yields its number, so Tip.IKRAM becomes "2" in the WHERE clause.
    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString() & " AND POS_NOT_TIPI=" & CStr(notTipi), True)
  End Sub
  Public Shared Sub Delete(posGeciciId As Int64, notTipi As Int32)
    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId.ToString() & " AND POS_NOT_TIPI=" & CStr(notTipi), True)
  End Sub
  ''' <summary>
  ''' Matches on the detail id rather than on the record id, and removes only type 2 notes.
  ''' </summary>
  Public Shared Sub DeleteIkram(posGeciciDetayId As Int64)
    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI_DETAY=" & posGeciciDetayId.ToString() & " AND POS_NOT_TIPI=" & CStr(Tip.IKRAM), True)
  End Sub
  ''' <summary>
  ''' Aktif posgeçici kaydının belirtilen tipteki notunu günceller.
  ''' </summary>
  ''' <param name="posGeciciId">Aktif posgeçici Kayıt Id</param>
  Public Shared Function NotuGuncelle(posGeciciId As Int64, notTipi As Notlar.Tip, yeniNot As String) As Boolean
    ' Finds the note of the given record and type. With no such row it creates nothing and returns
    ' False.
    Dim dr As DataRow = Sabitler.DblLocal.GetRow("SELECT ID,NOTU FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & posGeciciId & " AND POS_NOT_TIPI=" & CStr(notTipi))
    If Not IsNothing(dr) Then
      Dim eskiNot = dr("NOTU").ToString().Trim()
      ' Equal text after trimming skips the update but still returns True. Otherwise the new text
      ' is appended: old "A" plus new "B" gives "A B", and a blank old note is replaced by the new
      ' text as given.
      If (eskiNot <> yeniNot.Trim()) Then
        Dim toplamNot As String
        If String.IsNullOrWhiteSpace(eskiNot) Then
          toplamNot = yeniNot
        Else
          toplamNot = eskiNot & " " & yeniNot
        End If
        ' Single quotes are doubled so the text stays inside the SQL string literal.
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_NOTLAR SET NOTU = '" & toplamNot.Replace("'", "''") & "' WHERE ID=" & dr("ID").ToString(), True)
      End If
      Return True
    End If
    Return False
  End Function

  Public Shared Function GetNots(posGeciciId As Int64) As String
    Dim sb As New StringBuilder()
    Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_NOTLARI @POS_GECICI=" & posGeciciId)
      If (dt.NotNothing()) Then
        For Each dr As DataRow In dt.Value.Rows
          ' Builds each row like ToString, but the stock name is trimmed and no trailing space is
          ' added.
          Dim nt = If(Not String.IsNullOrWhiteSpace(dr("NOTU").ToString()), dr("NOTU").ToString().Trim() & " ", "") & _
                   If(Not String.IsNullOrWhiteSpace(dr("PERSONEL").ToString()), dr("PERSONEL").ToString().Trim() & " ", "") & _
                   If(Not String.IsNullOrWhiteSpace(dr("STOK").ToString()), dr("STOK").ToString().Trim(), "")
          ' Rows whose text is empty, or is only ":" after trimming, are dropped. Each kept row
          ' ends with a line break, and no rows yield an empty string.
          If (nt.ExNotEmpty() AndAlso Not nt.Trim() = ":") Then
            sb.Append(nt & vbNewLine)
          End If
        Next
      End If
    End Using
    Return sb.ToString()
  End Function

  Public Shared Function GetBelgeNotu(posGeciciId As Int64) As Notlar
    ' Type 3 (BELGE_NOTU) is written as a literal. When dt.NotNothing() holds, the first row is
    ' returned; otherwise Nothing.
    Using dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 3 AND POS_GECICI=" & posGeciciId)
      If (dt.NotNothing()) Then
        Return New Notlar(dt.Value.Rows(0))
      End If
    End Using
    Return Nothing
  End Function

  Public Shared Function GetTahsilatNotu(posGeciciId As Int64) As Notlar
    ' Same lookup as GetBelgeNotu, for type 10 (TAHSILAT).
    Using dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 10 AND POS_GECICI=" & posGeciciId)
      If (dt.NotNothing()) Then
        Return New Notlar(dt.Value.Rows(0))
      End If
    End Using
    Return Nothing
  End Function

  ''' <summary>
  ''' Unlike the other getters, this never returns Nothing. When no row comes back it builds an
  ''' unsaved type 17 note for the record, so the caller can fill Notu and call Save.
  ''' </summary>
  Public Shared Function GetPelnovanNotu(posGeciciId As Int64) As Notlar
    Using dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_NOTLAR WHERE POS_NOT_TIPI = 17 AND POS_GECICI=" & posGeciciId)
      If (dt.NotNothing()) Then
        Return New Notlar(dt.Value.Rows(0))
      Else
        Dim n As New Notlar()
        n.NewPelnovan(posGeciciId)
        Return n
      End If
    End Using
  End Function

End Class
