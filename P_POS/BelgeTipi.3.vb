''' <summary>
''' Holds one sales document's details: its type, notes, cancellation and treat flags, paid and
''' change amounts, and customer and tax data. An internal id is written through Rpi and read back
''' only in derived forms. Rpi and Kontrol turn the id into a Long with Sabitler.Clng_ and subtract
''' a fixed offset. GunNo looks up the POS_GECICI row with that id.
''' </summary>
Public Class BelgeTipi
    ''' <summary>
    ''' Values are set explicitly, so 6 is unused and Irsaliye is 7.
    ''' </summary>
    Public Enum Tip
        Fis = 0
        Fatura = 1
        GiderPusulasi = 2
        EFatura = 3
        EArsiv = 4
        EArsivElektronik = 5
        Irsaliye = 7
    End Enum

    Public Tipi As Tip = Tip.Fis
    Public Not1 As String
    Public Not2 As String
    Public Iptal As Boolean = False
    Public IptalSebebi As String
    Public Ikram As Boolean = False
    Public Para As Decimal
    Public ParaUstu As Decimal
    Public SeriNo As String
    Public FisNumarasi As String
    Public VergiNumarasi As String
    Public FaturaYazilacakMi As Boolean
    Public Autohorisation As String
    Public Batchno As String
    Public MusteriAd As String
    Public Cari As Long = 0
    Public Email As String = ""
    Public VergiDairesi As String = ""
    Public Adres As String = ""
    Dim _id As String

    ''' <summary>
    ''' Reading Rpi does not give back what was assigned: the setter stores the raw id, and the
    ''' getter returns an offset form. If Sabitler.Clng_ yields 8000000000000000042, the getter
    ''' returns "PRI:42".
    ''' </summary>
    Public Property Rpi As String
        Get
            Return "PRI:" & (Sabitler.Clng_(_id, 0) - 8000000000000000000).ToString
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    Public ReadOnly Property GunNo As String
        Get
            ' The id is joined into the SQL text, and the integer from GetInt is returned as a
            ' string.
            Return Sabitler.DblLocal.GetInt("SELECT  GUN_NO  FROM POS_GECICI WHERE ID=" & Sabitler.Clng_(_id, 0).ToString).ToString
        End Get
    End Property

    Public ReadOnly Property Kontrol As String
        Get
            ' Uses the same offset as Rpi but without the "PRI:" prefix.
            Return (Sabitler.Clng_(_id, 0) - 8000000000000000000).ToString
        End Get
    End Property
End Class
