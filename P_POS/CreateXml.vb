Imports Utility.Enumlar

Public Class CreateXml
    ''' <summary>
    ''' A single shared builder factory, created on first use of GetInstance. Lazy's default mode
    ''' makes that creation thread-safe.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of CreateXml)(Function() New CreateXml())

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As CreateXml
        Get
            Return Lazy.Value
        End Get

    End Property

    ''' <summary>
    ''' Each XML method takes the document number value BelgeNoSabiti returns for the sender and
    ''' document type, then builds from the receipt id. Fatura and Arsiv use FisToStok, Irsaliye
    ''' uses Siparis, and Adisyon uses PosQueue.
    ''' </summary>
    Public Function Fatura(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As Utility.XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, EbelgeTuru.Fatura)
        Return New EFaturaUtil.Xml(fisId, belgeNo, BelgeOlusturmaTipi.FisToStok, gonderici).GetXmlFatura()
    End Function

    Public Function Irsaliye(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As Utility.XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, EbelgeTuru.Irsaliye)
        Return New EFaturaUtil.Xml(fisId, belgeNo, BelgeOlusturmaTipi.Siparis, gonderici).IrsaliyeGetXml()
    End Function

    Public Function Arsiv(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As Utility.XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, EbelgeTuru.Arsiv)
        Return New EFaturaUtil.Xml(fisId, belgeNo, BelgeOlusturmaTipi.FisToStok, gonderici).GetXmlArsiv()
    End Function

    Public Function Adisyon(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As Utility.XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, EbelgeTuru.Adisyon)
        Return New EFaturaUtil.Xml(fisId, belgeNo, BelgeOlusturmaTipi.PosQueue, gonderici).GetXmlAdisyon()
    End Function

    ''' <summary>
    ''' Returns the builder itself rather than its XML, so the caller produces the XML and owns
    ''' disposal; TaslakKaydet wraps it in Using. Data comes from GiderPusulasiYerelVeri.Oku for the
    ''' temporary POS id, with no creation type.
    ''' </summary>
    Public Function GiderPusulasiOlusturucu(posGeciciId As Long, gonderici As EFaturaUtil.GondericiInfo) As EFaturaUtil.Xml
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, EbelgeTuru.EGiderPusulasi)
        Return New EFaturaUtil.Xml(GiderPusulasiYerelVeri.Oku(posGeciciId), belgeNo, gonderici)
    End Function
End Class
