Imports Devexpress.cip
Imports Utility
Imports DevExpress.XtraEditors
Imports Entegrasyon
Imports Ortak

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only when Dispose is called directly rather than from the
        ' finalizer, so managed components are released only then; components stays Nothing if no
        ' designer component was put into the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components existed, so the form's handle and child
        ' controls are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CARILER As DevExpress.XtraEditors.TileItem
    Friend WithEvents WorkerEfis As System.ComponentModel.BackgroundWorker
    Friend WithEvents DEPO_SEFK As DevExpress.XtraEditors.TileItem
    Friend WithEvents TimmerTSantral As System.Windows.Forms.Timer
    Friend WithEvents GarsonCagirTimmer As System.Windows.Forms.Timer
    Friend WithEvents ENT_DURUM As DevExpress.XtraEditors.TileItem
    Friend WithEvents internet As DevExpress.XtraEditors.TileItem

#Region "Eserler"

    Public EszamanlamaPeriyotu As EszamanlamaPeriyot

    ''' <summary>
    ''' Shared, so every AnaFrm instance reads this same one-minute span.
    ''' </summary>
    Private Shared ReadOnly GcAraligi As TimeSpan = TimeSpan.FromMinutes(1)
    ''' <summary>
    ''' StartNew begins timing when the type's shared fields are set up, not when a form opens; one
    ''' Stopwatch serves all instances, and its Elapsed keeps growing until Restart or Reset is
    ''' called.
    ''' </summary>
    Private Shared ReadOnly _sonGc As Stopwatch = Stopwatch.StartNew()

#End Region

End Class
