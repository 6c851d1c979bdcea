' Builds a row control from two DevExpress labels added in the constructor: Txt is docked to the
' top and Rkm to the bottom with right-aligned text, and both accept HTML-formatted strings.
' Normal and Buyuk switch both labels between white and light sky blue, but only while
' TahsilEdildi is false, so a row with TahsilEdildi set keeps whatever colors it already has. Each
' paint sets the row's own background to light sky blue and resizes the row to match its parent's
' width.
Imports DevExpress.XtraEditors

Public Class IkinciEkranSatir

    Public TahsilEdildi As Boolean = False
    Public Rkm As New LabelControl
    Public Txt As New LabelControl
    Public TahsilattanSiralandi As Boolean = False
    Public Barkod As String = String.Empty
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Controls.Add(Txt)
        Me.Controls.Add(Rkm)
        Txt.AllowHtmlString = True
        Txt.Appearance.BackColor = Color.White
        Txt.Appearance.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
        Txt.Appearance.Options.UseBackColor = True
        Txt.Appearance.Options.UseFont = True
        Txt.Appearance.Options.UseTextOptions = True
        Txt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ' Docking fixes the label's width, so vertical auto-size together with word wrap makes
        ' long text grow the label taller instead of clipping it.
        Txt.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Txt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Txt.Dock = System.Windows.Forms.DockStyle.Top
        Txt.Location = New System.Drawing.Point(0, 0)
        Txt.Margin = New System.Windows.Forms.Padding(0)
        Txt.TabIndex = 0
        Txt.TabStop = False

        Rkm.AllowHtmlString = True
        Rkm.Appearance.BackColor = Color.White
        Rkm.Appearance.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
        Rkm.Appearance.Options.UseBackColor = True
        Rkm.Appearance.Options.UseFont = True
        Rkm.Appearance.Options.UseTextOptions = True
        ' Right alignment keeps Rkm's text against the far edge of the row, while Txt above it
        ' stays left-aligned.
        Rkm.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Rkm.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Rkm.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Rkm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Rkm.Dock = System.Windows.Forms.DockStyle.Bottom
        Rkm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Rkm.TabIndex = 1
        Rkm.TabStop = False

    End Sub

    Public Sub Normal()
        If Me.TahsilEdildi = False Then
            Txt.BackColor = Color.White
            Rkm.BackColor = Color.White
        End If
    End Sub

    Public Sub Buyuk()
        If Me.TahsilEdildi = False Then
            Txt.BackColor = Color.LightSkyBlue
            Rkm.BackColor = Color.LightSkyBlue
        End If
    End Sub

    Private Sub satir_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.BackColor = Color.LightSkyBlue
        ' This runs on every paint and reads Parent, so the row must already be inside a container
        ' before it is drawn; recomputing the width on each paint keeps the row 25 pixels narrower
        ' than its parent after the parent resizes.
        Me.Width = Parent.Width - 25
    End Sub

End Class
