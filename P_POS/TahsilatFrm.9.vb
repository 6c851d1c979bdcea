' Holds the designer-side part of the TahsilatFrm form, whose Dispose override releases the
' component container before the base form disposes itself.
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Printing
Imports System.IO.File
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports P_POS.AyarBakimSQL
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not during finalization, and
            ' only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form's cleanup still runs even if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

#Region "NULL DEGER"
#End Region

End Class
