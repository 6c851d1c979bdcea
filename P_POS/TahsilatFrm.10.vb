' Designer-side part of a form: it holds public state fields for other code to set and read,
' releases designer components on disposal, and builds its controls when constructed.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports DRANOTRO.Integration.Core



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not from finalization, and only
            ' when the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Public Tahsilatlar As New List(Of Tahsilat)
    Public PosEkranindaGeciciIskontoVarmi As Boolean = False
    Public BelgeBilgi As New BelgeTipi
    Public VarsayilanBasimTipi As Integer = 0
    Public TahsilattakiGarsoniyeTutari As Decimal = 0

    Private _posEkranindanGelenTutar As Decimal = 0
    Private _geciciPosIskontoUstLimit As Decimal = 0

    Public VarsayilanTahsilatNakitOtomatikKapat As Boolean = False

    Dim _klavyeNerde As String = "T"

    Dim _veresiyeButonu As MyTahsilatButon

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
