Imports System.Collections.Concurrent
Imports System.Data.SqlTypes
Imports System.Drawing.Drawing2D
Imports System.Runtime.Caching
Imports System.Security.Policy
Imports Dapper
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTab
Imports Entegrasyon.Arac
Imports Entegrasyon.Bakiye
Imports Entegrasyon.Kurlar
Imports Entegrasyon.OdemePortu
Imports Entegrasyon.Sabitler
Imports Entegrasyon.OdemePortu.Helper
Imports Devexpress.cip
Imports Devexpress.cip.Cip
Imports DevExpress.XtraGrid.Views.Grid
Imports Entegrasyon.Tutar
Imports ECRPACKAGE
Imports errorpayment
Imports ePosLibrary
Imports SYBENOPKG
Imports System.Data.SqlClient
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws, so the form's window handle and child controls are still released.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects are
            ' left alone. The Nothing check covers a form whose designer never created the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposes the controls held in its Controls collection. That collection
            ' includes the buttons, editors and panels declared below.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' A ButtonEdit adds clickable buttons beside its text box. Clicks arrive through its
    ''' ButtonClick event, not through the Click event.
    ''' </summary>
    Friend WithEvents txtVergiNumarasiTxt As ButtonEdit
    Friend WithEvents txtMusteriAdiTxt As TextEdit
    Friend WithEvents EMAIL As System.Windows.Forms.Label
    Friend WithEvents txtEmailTxt As TextEdit
    Friend WithEvents FisTipiTxt As LookUpEdit
    Friend WithEvents VERGI_DAIRESI_A As System.Windows.Forms.Label
    Friend WithEvents ADRES As System.Windows.Forms.Label
    Friend WithEvents txtVergiDairesiTxt As TextEdit
    Friend WithEvents txtAdresTxt As TextEdit
    Friend WithEvents txtMusteriTipiLbl As System.Windows.Forms.Label
    Friend WithEvents D2 As MyNumericLabelControl
    Friend WithEvents D1 As MyNumericLabelControl

    ''' <summary>
    ''' A SearchLookUpEdit opens a searchable grid popup. The GridView on the next line defines that
    ''' popup's columns and filtering.
    ''' </summary>
    Friend WithEvents UlkeTxt As SearchLookUpEdit
    Friend WithEvents SearchLookUpEdit1View As GridView
    Friend WithEvents ULKE As System.Windows.Forms.Label
    Friend WithEvents E_FATURA_MEKELLEFIDIR As System.Windows.Forms.Label
    Friend WithEvents S2 As System.Windows.Forms.Button
    Friend WithEvents S1 As System.Windows.Forms.Button
    Friend WithEvents birBolu2 As System.Windows.Forms.Button
    Friend WithEvents birBolu3 As System.Windows.Forms.Button
    Friend WithEvents birBolu4 As System.Windows.Forms.Button
    Friend WithEvents birBolun As System.Windows.Forms.Button
    Friend WithEvents rakam_panel As MyTableLayoutPanel
    Friend WithEvents tutar_panel As MyTableLayoutPanel
    Friend WithEvents ana_panel As MyTableLayoutPanel
    Friend WithEvents DIGER_PANEL As MyTableLayoutPanel
    Friend WithEvents serinoPanel As MyTableLayoutPanel
    Friend WithEvents ILKPANEL As MyTableLayoutPanel
    Friend WithEvents fistipiPanel As MyTableLayoutPanel
    Friend WithEvents panelKartlar As MyTableLayoutPanel
    Friend WithEvents baslikPanel As MyTableLayoutPanel
    Friend WithEvents VERGI_PANEL As MyTableLayoutPanel
    Friend WithEvents PASAPORT_NO As System.Windows.Forms.Label
    Friend WithEvents PASAPORT_TARIH As System.Windows.Forms.Label
    Friend WithEvents txtPASAPORT_NO_TXT As TextEdit
    ''' <summary>
    ''' A DateEdit's EditValue is Nothing when no date is chosen, so callers must check it before
    ''' reading DateTime.
    ''' </summary>
    Friend WithEvents PASAPORT_TARIH_TXT As DateEdit
    Friend WithEvents D6 As MyNumericLabelControl
    Friend WithEvents tutarDovizPanel As MyTableLayoutPanel
    Friend WithEvents TELEFON As System.Windows.Forms.Label
    Friend WithEvents txtTELEFON As TextEdit

    ''' <summary>
    ''' No initializer is given, so the list is Nothing until some code assigns it. It is Public, so
    ''' the caller can fill it or read it back.
    ''' </summary>
    Public Tahsilatlar As List(Of Tahsilat)

    ''' <summary>
    ''' Decimal fields without initializers start at zero. Amount logic that reads them before
    ''' assignment sees 0, not an error.
    ''' </summary>
    Private _indirlenTutar As Decimal

    Public PosEkranindaGeciciIskontoVarmi As Boolean

    Public Carii As Cari

    Public BelgeBilgi As BelgeTipi

    Public VarsayilanBasimTipi As Integer

    Public TahsilattakiGarsoniyeTutari As Decimal

    ''' <summary>
    ''' A Long starts at 0 when no value has been assigned.
    ''' </summary>
    Private _tahsilatiOtomatikKapatanKart As Long

    Public GiderPusulasiYapilaMaz As Boolean

    Private _posEkranindanGelenTutar As Decimal

    Private _geciciPosIskontoUstLimit As Decimal

    ''' <summary>
    ''' Dim at class level is Private. A String declared this way starts as Nothing rather than an
    ''' empty string.
    ''' </summary>
    Dim _klavyeNerde As String

    Dim _ilkKurulumYapildi As Boolean

    Private _vergiNoEKontrolYapilmadi As Boolean

    ''' <summary>
    ''' This String starts as Nothing.
    ''' </summary>
    Dim bolunmusTahsilatTutari As String
    ''' <summary>
    ''' Shared ReadOnly fonts are created once, when the type is first used, and every TahsilatFrm
    ''' instance shares them. The form's Dispose never releases them, and disposing one from an
    ''' instance would break drawing in every other open form.
    ''' </summary>
    Private Shared ReadOnly TahsilatCarisiSeciciFont As Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
    Private Shared ReadOnly BankaSeciciFont As Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
    ''' <summary>
    ''' Each Font holds a GDI handle. Keeping the three as Shared objects avoids making new handles
    ''' each time a form opens or a control is drawn.
    ''' </summary>
    Private Shared ReadOnly _odenenFont As New Font("Segoe UI Semibold", 11, FontStyle.Bold)

End Class
