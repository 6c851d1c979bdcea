''' <summary>
''' Reads pending collections from a stored procedure and handles each one in its own
''' LocalDataLayer. For each item it builds a Tahsilat, gathers save operations, chooses a receipt
''' type from the tax number and, when fully paid, adds a close operation for the POS_GECICI row. It
''' then marks the PAY_12 row and saves everything as FIS_KAYIT, storing the document number only
''' after an error-free save of a fully paid item. KasaDonus turns a pipe-separated reply into an
''' error flag, a message and a payment list.
''' </summary>
Public Class Pelnovan509Tahsilat
    Public Shared Sub Start()


        Dim lst = DataDapper.GetList(Of Pelnovan509TahsilatModel)("EXEC TAH_BEKLEYEN_TAHSILATLAR")

        For Each itm In lst
            ' A new data layer per item keeps one item's save state and KayitDurumu apart from the
            ' others.
            Using db = New LocalDataLayer
                Dim tah As New Tahsilat() With {.Id = 0, .KartId = itm.ACQUIRERID, .Ad = "PELNOVAN", .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .DovizAdBorc = Sabitler.DovizAdId, .KurBorc = 1, .Alacak = itm.TUTAR, .Borc = 0, .Indirim = 0}
                Dim toplam As New Toplamlar() With {.SetTahsilat = tah, .Tutar = itm.TUTAR}
                Dim islist As New ArrayList
                ' GetTahsilatIsSave appends operations to islist, and the close operation below is
                ' added after them.
                toplam.GetTahsilatIsSave(islist, itm.POS_GECICI)
                Dim _fisTipi = 0

                ' Type 3 needs e-receipts enabled, a non-empty tax number other than 11111111111,
                ' and a matching name in EFATURA_KULLANICI_LISTESI; every other case gives type 4.
                If FactoryFatura.GetInstance.Gonderici.EFis AndAlso itm.VERGI_NUMRASI.ExNotEmpty() AndAlso itm.VERGI_NUMRASI.Trim <> "11111111111" Then
                    ' Single quotes are doubled so the tax number cannot end the SQL string
                    ' literal.
                    Dim _kullanici = Sabitler.DblLocal.GetString("SELECT NAME FROM EFATURA_KULLANICI_LISTESI WHERE TAXID_PERSONELID = '" & itm.VERGI_NUMRASI.Replace("'", "''") & "'")
                    If _kullanici.ExNotEmpty Then
                        _fisTipi = 3
                        itm.MUSTERI_AD = _kullanici
                    Else
                        _fisTipi = 4
                    End If

                Else
                    _fisTipi = 4
                End If

                ' The row is closed only on full payment; ODENECEK 100 with TUTAR 60 leaves it
                ' open.
                If itm.ODENECEK = itm.TUTAR Then
                    Dim Islem = New Hashtable From {
                        {"TABLO", "POS_GECICI"},
                        {"IS", "S"},
                        {"ID", itm.POS_GECICI},
                        {"FIS_TIPI", _fisTipi},
                        {"PC_ID", Sabitler.PcId},
                        {"KAPANIS_TARIHI", Date.Now},
                        {"KAPANDI", 1},
                        {"VERGI_NUMARASI", itm.VERGI_NUMRASI},
                        {"MUSTERI_AD", itm.MUSTERI_AD},
                        {"EMAIL", itm.EMAIL},
                        {"ADRES", itm.ADRES},
                        {"VERGI_DAIRESI", itm.VERGI_DAIRESI}}
                    islist.Add(Islem)
                End If

                ' This is queued on the same data layer before Save is called.
                db.AddFirstRunSql("UPDATE PAY_12 SET  ISLENDI=1  WHERE ID=" & CStr(itm.ID))

                db.Save(islist, "FIS_KAYIT", Nothing)
                If itm.ODENECEK = itm.TUTAR AndAlso db.KayitDurumu.Hatavarmi = False Then
                    PosEfisBelgeNo.EfisIseBelgeNoKaydet(itm.POS_GECICI, _fisTipi)
                End If

            End Using
        Next

    End Sub

End Class

Public Class Pelnovan509TahsilatModel
    Public Property ID As Integer
    Public Property KULLANICI As Long
    Public Property POS_GECICI As Long
    Public Property TUTAR As Decimal
    Public Property ACQUIRERID As Integer
    Public Property ODENECEK As Decimal
    Public Property VERGI_NUMRASI As String
    Public Property VERGI_DAIRESI As String
    Public Property MUSTERI_AD As String


    Public Property EMAIL As String
    Public Property ADRES As String
End Class

Friend Class KasaDonus
    Public Hata As Boolean = False
    Public Mesaj As String = String.Empty
    Public Odemeler As New List(Of String)

    Public WriteOnly Property Al As String
        Set(value As String)
            ' All fields are reset first, so an empty or whitespace reply leaves no error, no
            ' message and no payments.
            Hata = False
            Mesaj = String.Empty
            Odemeler.Clear()

            If Not String.IsNullOrWhiteSpace(value) Then
                ' For a reply such as "x|msg|A;;B", Mesaj becomes "msg" and Odemeler becomes A and
                ' B, with the empty entry dropped; Hata falls back to False through CBool_.
                Dim donus = value.ToString.Split("|"c)
                Hata = Sabitler.CBool_(donus(0), False)
                Mesaj = If(donus.Length > 1, donus(1).ToString, String.Empty)

                If donus.Length > 2 AndAlso Not IsNothing(donus(2)) AndAlso Not String.IsNullOrWhiteSpace(donus(2)) Then
                    Odemeler = New List(Of String)(donus(2).Split(";"c).Where(Function(item) Not String.IsNullOrWhiteSpace(item)))
                End If
            End If
        End Set
    End Property

End Class
