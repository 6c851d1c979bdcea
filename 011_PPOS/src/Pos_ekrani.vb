Imports System.Threading
Imports ConnectDll
Imports DevExpress.XtraEditors
Imports ErgosisReader
Imports Extensions
Imports Extentions
Imports FastReport
Imports FastReport.Export.Image
Imports Hugin.POS.CompactPrinter
Imports Hugin.POS.CompactPrinter.Command.Epos
Imports Sybeno.CashRegister
Imports Sybeno.CashRegister.Config
Imports Sybeno.CashRegister.CreditCardMessages
Imports Sybeno.CashRegister.Methods
Imports Sybeno.CashRegister.Ras
Imports InposMobil
Imports IntegrationCore
Imports IniFile
Imports MigrosYemek
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports P_POS.PPOS
Imports PCPOSOKC
Imports PrivateCard
Imports Utility
Imports TaxManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'Designer tarafından gerekli
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SATIS_UST_PANEL As MyTableLayoutPanel
    Friend WithEvents SolUstPanel As MyTableLayoutPanel
    Friend WithEvents SolAltPanel As MyTableLayoutPanel
    Friend WithEvents SolPanel As MyTableLayoutPanel
    Friend WithEvents SATIS_PANEL As MyTableLayoutPanel

    Friend WithEvents panelAltUstOrta As MyTableLayoutPanel
    Friend WithEvents OK_PANEL As MyTableLayoutPanel
    Friend WithEvents PANEL_CARPAN As MyTableLayoutPanel
    Friend WithEvents RAKAMLAR_PANEL As MyTableLayoutPanel
    Friend WithEvents KT_NAKIT As MyPosTahsilatButon
    Friend WithEvents ToplamPanel As MyTableLayoutPanel
    Friend WithEvents secilenToplamLbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents StarButons As System.Windows.Forms.Button
    Friend WithEvents KT_VERESIYE As MyPosTahsilatButon
    Friend WithEvents DolubeClickTimmer As Timer
    Friend WithEvents URUN_PANEL As MyFakePanel
    Friend WithEvents grupPanel As MyTableLayoutPanel
    Friend WithEvents teraziInfo As Label
    Friend WithEvents DEPO_SEVK As MyPosTahsilatButon
    Friend WithEvents SATIR_STAR As Button
    Friend WithEvents BEKLET As Button
    Friend WithEvents BEKLEYEN As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents BEKLEYENLER As Button

#Region "Değişkenler"
    ''' <summary>
    ''' kartOkuyucuManage is declared WithEvents, so events raised by ErgosisReader.Manage reach any
    ''' handler on this form that names it in a Handles clause.
    ''' </summary>
    Friend WithEvents kartOkuyucuManage As ErgosisReader.Manage
#Region "MobilBagli"
    ''' <summary>
    ''' The fields in this region are Public fields rather than properties, so other code can write
    ''' them directly with no checks or change notification.
    ''' </summary>
    Public MasalardanGeldi As Boolean
    Private _masa As masaBtn
    Public PuanPara As Decimal
    Public PosSiparisTipi As Long
    Public PakettenGelenCari As Long
    Public PakettenGelenAdres As Long
    Public PakettenGelenTelefon As String
    Public TekrarlanacakSiparisId As Long
#End Region
    ''' <summary>
    ''' Until they are assigned, these hold Visual Basic defaults: 0 for the two Decimal fields and
    ''' False for the Boolean.
    ''' </summary>
    Private _geciciPosIskontoUstLimit As Decimal
    Private _geciciPosArtirimUstLimit As Decimal
    Private _geciciPosTanimdisiIndirim As Boolean

    Private _posPaketDurumu As Integer
    Private _redSebebi As String

    Private _cevapsizSayisi As Integer

    ''' <summary>
    ''' One declaration creates two Boolean fields, and both start False.
    ''' </summary>
    Private _urunlerRemove, _urunlerAdd As Boolean

    Private _downTusuIleKimSecilmis As Integer
    Private _duzenlemeModunaGecildi As Boolean

    Public YenimiAcildi As Boolean
    Private _isVisibleMenuButonmuTahsilat As Boolean
    ''' <summary>
    ''' No list is created here, so this field is Nothing until code assigns one, and Add or For
    ''' Each on it before then throws NullReferenceException.
    ''' </summary>
    Private _silinecekDosyalar As List(Of String)
    ''' <summary>
    ''' ReadOnly stops the reference from being replaced after construction, but entries can still
    ''' be added, changed or removed. Reading a missing key through the indexer throws
    ''' KeyNotFoundException.
    ''' </summary>
    Private ReadOnly _islenemeyenDosyalar As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Being a Const, this limit of 5 is fixed and cannot be changed at run time.
    ''' </summary>
    Private Const TeraziDosyasiEnCokDeneme As Integer = 5
    Private _geciciBelgeTipiGiderPusulasimi As Boolean
    Private _geciciSandalye As Integer
    ''' <summary>
    ''' These two lists and the Boolean above are declared without New, so they are Nothing until
    ''' filled.
    ''' </summary>
    Private _isVisibleDefautButonTahsilat As List(Of MyPosTahsilatButon)
    Private _isVisibleMenuButonTahsilat As List(Of MyPosTahsilatButon)
    ''' <summary>
    ''' An auto-implemented property whose value is kept in a hidden backing field, so unlike the
    ''' fields around it, it can later gain logic in its getter or setter without changing callers.
    ''' </summary>
    Public Property YetkiDegisti As Boolean

    Private _personelIcinDegisimKotrol As FisDegisti
    Public ENT_ID As String
    Public ENT_FIRMA_ID As Long
    Private UniqId As String

    ''' <summary>
    ''' A ReadOnly Integer can be set only here or in a constructor, and it stays 0 if neither sets
    ''' it.
    ''' </summary>
    Private ReadOnly _tahsilatPanelY As Integer
#Region "Barkod"
    ''' <summary>
    ''' A Queue is first-in, first-out and has no built-in locking. Dequeue or Peek on an empty
    ''' queue throws InvalidOperationException, so Count must be checked first.
    ''' </summary>
    Private ReadOnly _enterdanAranacaklar As Queue(Of String)
    ''' <summary>
    ''' Keys are strings that map to TableLayoutPanel RowStyle objects. Add with an existing key
    ''' throws ArgumentException, and reading an absent key throws KeyNotFoundException.
    ''' </summary>
    Private panelDictionary As Dictionary(Of String, RowStyle)
    Private _tahsilatWidth As Integer
    Private _tahsilatHeight As Integer
    Private _barkodAskiDerinligi As Integer
    ''' <summary>
    ''' One declaration creates three Boolean fields, and all start False.
    ''' </summary>
    Private _sonaKonumlanBekliyor, _tahsilatSuruyor, _bulDanGeldi As Boolean
#End Region

    Private _ikinciEkranKurulacak As Boolean

    Private masaIceriginiBaskasiDegistirdiKoroluBekleyenYap As Boolean
    Private _sonIptalEdilen As MobilIdDto
    Public RefnumberText As String
    Public FisLimitiAsmaOnayi As Boolean
    Public MerkezId As Long
    Public Carii As Cari
    ''' <summary>
    ''' Holds Long ids. A List allows duplicates and is Nothing until one is assigned.
    ''' </summary>
    Private _birlestirilenMasalar As List(Of Long)
    Private _id As Long
    Private bolunenMasaId As Long
    Public GeciciFiyatId As Long
    Public Toplamlar As Toplamlar
    ''' <summary>
    ''' One declaration creates three Boolean fields, and all start False.
    ''' </summary>
    Private _fiyatGor, _mutfagaYazildi, _masaYenimi As Boolean
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so a value such as 0.1 does not gather the rounding
    ''' error that Double would.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    Private _hasPromosyonUrun As Boolean
    Private _hasPromosyonToplam As Boolean
#End Region

End Class
