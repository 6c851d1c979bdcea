' Declares part of a designer-generated Windows Forms form that holds its DevExpress labels, a
' button, and public and private fields giving the form's starting state. The constructor builds
' the controls through InitializeComponent. Dispose releases the components container when
' disposing and then always hands off to the base form.
Option Explicit On
Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form's Dispose run even if releasing the component
        ' container throws.
        Try
            ' Managed components are released only on explicit disposal, and only when a container
            ' was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer


    Friend WithEvents bilgi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KalanLbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToplamLlb As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BELGE_NOTU_LABEL As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FK_PERSONEL As Button

    ''' <summary>
    ''' These public fields can be set by any code holding the form, and each starts at the default
    ''' shown.
    ''' </summary>
    Public Id As Long = 0
    Public GeciciFiyatId As Long = 0
    Public PuanPara As Decimal = 0
    Public CariIndirimTutari As Decimal = 0
    Public PosSiparisTipi As Long = 1
    Public PakettenGelenCari As Long = 0
    Public PakettenGelenAdres As Long = 0
    Public YemekSepetiMesaj As Integer = 0
    Public YemekSepetiOrder As Integer = 0
    Public YemekSepetiDukkan As Integer = 0
    Public NorsatiaPaketId As Integer = 0
    ''' <summary>
    ''' Created with every instance, so it is not Nothing at start.
    ''' </summary>
    Public NorsatiaPaket As New NorsatiaPaketBaslik
    ''' <summary>
    ''' ULong, so it cannot hold a negative value.
    ''' </summary>
    Public Refnumber As ULong = 0
    Public OzelKod1 As Long

    Public FisLimitiAsmaOnayi As Boolean = False

    Public MerkezId As Long = 0


    Private _fiyatGor As Boolean = False

    Private _mutfagaYazildi As Boolean = False


    Private _masaYenimi As Boolean = False


    Private _geciciGarsoniye As Decimal = 0

    Private _promasyonVarmi As Boolean = False

    Private _promasyonVarmiToplam As Boolean = False

    Private _geciciPosIskontoUstLimit As Decimal = 0

    Private _geciciPosArtirimUstLimit As Decimal = 0

    Private _geciciPosTanimdisiIndirim As Boolean = False

    Private _posPaketDurumu As Integer = 1

    Private _redSebebi As String = ""

    ''' <summary>
    ''' ReadOnly fixes the reference at construction, though the object's own contents can still
    ''' change.
    ''' </summary>
    Private ReadOnly _yerlesim As GrupUrunYerlesim = New GrupUrunYerlesim

    Private _urunlerRemove As Boolean = True
    Private _urunlerAdd As Boolean = True
    Private _downTusuIleKimSecilmis As Integer = -1
    Private _duzenlemeModunaGecildi As Boolean = False
    Private _yenimiAcildi As Boolean = True
    Private _isVisibleMenuButonmuTahsilat As Boolean = True

    Private _geciciBelgeTipiGiderPusulasimi As Boolean = False


    Private _geciciSandalye As Integer = -1

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent runs, so it must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
