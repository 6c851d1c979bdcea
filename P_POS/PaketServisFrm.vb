<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PaketServisFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees the base Form cleanup runs even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and is skipped when no designer component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents KASAYA_NAKIT_YAZDIR As ToolStripMenuItem
    Friend WithEvents SECILENLERE_ADISYON_YAZDIR_TT As ToolStripSeparator
    Friend WithEvents SECILENLERE_ADISYON_YAZDIR As ToolStripMenuItem

    ''' <summary>
    ''' These public fields are never initialized here, so until other code sets them they hold
    ''' Nothing, 0 or False.
    ''' </summary>
    Public NerdenGeldi As String
    Public SecilenId As Long

    Public PaketCariId As Long
    Public PaketCariAdresId As Long

    Public Telefon As String
    Public YenimiAcildi As Boolean
    ''' <summary>
    ''' The shared fonts are created once and reused by every instance of the form; Dispose never
    ''' releases them, so they stay alive for as long as the process runs.
    ''' </summary>
    Private Shared ReadOnly GunNoFont As New Font("Segoe UI Semibold", 12, FontStyle.Bold Or FontStyle.Italic)
    Private Shared ReadOnly SaatFont As New Font("Segoe UI Semibold", 10, FontStyle.Bold)
    Private Shared ReadOnly TutarFont As New Font("Segoe UI Semibold", 9, FontStyle.Bold)
    Private Shared ReadOnly DurumFont As New Font("Segoe UI Semibold", 12, FontStyle.Bold)
    ''' <summary>
    ''' These private fields start out as Nothing and 0 until the form's own code assigns them.
    ''' </summary>
    Private _baslik As String
    Private _procedureEk As String
    Private _tempPaketci As Long
End Class
