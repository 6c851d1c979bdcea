<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JiraIstekFrm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JiraIstekFrm))
        Me.TableLayoutPanel1 = New MyTableLayoutPanel()
        Me.KAPATT = New System.Windows.Forms.Button()
        Me.BASLIK = New System.Windows.Forms.Label()
        Me.BASLIK_TXT = New DevExpress.XtraEditors.TextEdit()
        Me.ACIKLAMA_TXT = New DevExpress.XtraEditors.MemoEdit()
        Me.ACIKLAMA = New System.Windows.Forms.Label()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.FORMM = New System.Windows.Forms.Label()
        Me.KULLANICI = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New MyTableLayoutPanel()
        Me.DOSYADAN_AL = New DevExpress.XtraEditors.SimpleButton()
        Me.GONDER = New DevExpress.XtraEditors.SimpleButton()
        Me.VAZ_GEC = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.BASLIK_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACIKLAMA_TXT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ACIKLAMA.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KAPATT, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BASLIK, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BASLIK_TXT, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ACIKLAMA_TXT, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ACIKLAMA, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FORMM, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KULLANICI, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(884, 426)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'KAPATT
        '
        Me.KAPATT.Dock = System.Windows.Forms.DockStyle.Left
        Me.KAPATT.FlatAppearance.BorderSize = 0
        Me.KAPATT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPATT.Font = New System.Drawing.Font("Segoe UI Semibold", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPATT.Location = New System.Drawing.Point(1, 0)
        Me.KAPATT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.KAPATT.Name = "KAPATT"
        Me.KAPATT.Size = New System.Drawing.Size(75, 40)
        Me.KAPATT.TabIndex = 21
        Me.KAPATT.Text = "  X"
        Me.KAPATT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.KAPATT.UseVisualStyleBackColor = True
        '
        'BASLIK
        '
        Me.BASLIK.AutoSize = True
        Me.BASLIK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.BASLIK.Location = New System.Drawing.Point(3, 62)
        Me.BASLIK.Name = "BASLIK"
        Me.BASLIK.Size = New System.Drawing.Size(110, 22)
        Me.BASLIK.TabIndex = 0
        Me.BASLIK.Text = "BASLIK"
        Me.BASLIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BASLIK_TXT
        '
        Me.BASLIK_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BASLIK_TXT.Location = New System.Drawing.Point(117, 63)
        Me.BASLIK_TXT.Margin = New System.Windows.Forms.Padding(1)
        Me.BASLIK_TXT.Name = "BASLIK_TXT"
        Me.BASLIK_TXT.Properties.AppearanceFocused.BackColor = System.Drawing.Color.Crimson
        Me.BASLIK_TXT.Properties.AppearanceFocused.ForeColor = System.Drawing.Color.White
        Me.BASLIK_TXT.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.BASLIK_TXT.Properties.AppearanceFocused.Options.UseForeColor = True
        Me.BASLIK_TXT.Size = New System.Drawing.Size(766, 20)
        Me.BASLIK_TXT.TabIndex = 1
        '
        'ACIKLAMA_TXT
        '
        Me.ACIKLAMA_TXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACIKLAMA_TXT.Location = New System.Drawing.Point(117, 85)
        Me.ACIKLAMA_TXT.Margin = New System.Windows.Forms.Padding(1)
        Me.ACIKLAMA_TXT.Name = "ACIKLAMA_TXT"
        Me.ACIKLAMA_TXT.Properties.AppearanceFocused.BackColor = System.Drawing.Color.Crimson
        Me.ACIKLAMA_TXT.Properties.AppearanceFocused.ForeColor = System.Drawing.Color.White
        Me.ACIKLAMA_TXT.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.ACIKLAMA_TXT.Properties.AppearanceFocused.Options.UseForeColor = True
        Me.ACIKLAMA_TXT.Size = New System.Drawing.Size(766, 300)
        Me.ACIKLAMA_TXT.TabIndex = 2
        '
        'ACIKLAMA
        '
        Me.ACIKLAMA.AutoSize = True
        Me.ACIKLAMA.Controls.Add(Me.barDockControlRight)
        Me.ACIKLAMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ACIKLAMA.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ACIKLAMA.Location = New System.Drawing.Point(3, 84)
        Me.ACIKLAMA.Name = "ACIKLAMA"
        Me.ACIKLAMA.Size = New System.Drawing.Size(110, 302)
        Me.ACIKLAMA.TabIndex = 3
        Me.ACIKLAMA.Text = "ACIKLAMA"
        Me.ACIKLAMA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(110, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 302)
        '
        'FORMM
        '
        Me.FORMM.AutoSize = True
        Me.FORMM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FORMM.Location = New System.Drawing.Point(117, 1)
        Me.FORMM.Margin = New System.Windows.Forms.Padding(1)
        Me.FORMM.Name = "FORMM"
        Me.FORMM.Size = New System.Drawing.Size(766, 38)
        Me.FORMM.TabIndex = 5
        Me.FORMM.Text = "FORM"
        Me.FORMM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FORMM.Visible = False
        '
        'KULLANICI
        '
        Me.KULLANICI.AutoSize = True
        Me.KULLANICI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KULLANICI.Location = New System.Drawing.Point(117, 41)
        Me.KULLANICI.Margin = New System.Windows.Forms.Padding(1)
        Me.KULLANICI.Name = "KULLANICI"
        Me.KULLANICI.Size = New System.Drawing.Size(766, 20)
        Me.KULLANICI.TabIndex = 6
        Me.KULLANICI.Text = "KULLANICI"
        Me.KULLANICI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.DOSYADAN_AL, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GONDER, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.VAZ_GEC, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(116, 386)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(349, 40)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'DOSYADAN_AL
        '
        Me.DOSYADAN_AL.Appearance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.DOSYADAN_AL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.DOSYADAN_AL.Appearance.ForeColor = System.Drawing.Color.White
        Me.DOSYADAN_AL.Appearance.Options.UseBackColor = True
        Me.DOSYADAN_AL.Appearance.Options.UseFont = True
        Me.DOSYADAN_AL.Appearance.Options.UseForeColor = True
        Me.DOSYADAN_AL.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.DOSYADAN_AL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DOSYADAN_AL.Location = New System.Drawing.Point(1, 1)
        Me.DOSYADAN_AL.Margin = New System.Windows.Forms.Padding(1)
        Me.DOSYADAN_AL.Name = "DOSYADAN_AL"
        Me.DOSYADAN_AL.Size = New System.Drawing.Size(114, 38)
        Me.DOSYADAN_AL.TabIndex = 0
        Me.DOSYADAN_AL.Text = "DOSYADAN AL"
        '
        'GONDER
        '
        Me.GONDER.Appearance.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.GONDER.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GONDER.Appearance.ForeColor = System.Drawing.Color.White
        Me.GONDER.Appearance.Options.UseBackColor = True
        Me.GONDER.Appearance.Options.UseFont = True
        Me.GONDER.Appearance.Options.UseForeColor = True
        Me.GONDER.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.GONDER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GONDER.Location = New System.Drawing.Point(117, 1)
        Me.GONDER.Margin = New System.Windows.Forms.Padding(1)
        Me.GONDER.Name = "GONDER"
        Me.GONDER.Size = New System.Drawing.Size(114, 38)
        Me.GONDER.TabIndex = 1
        Me.GONDER.Text = "GONDER"
        '
        'VAZ_GEC
        '
        Me.VAZ_GEC.Appearance.BackColor = System.Drawing.Color.Crimson
        Me.VAZ_GEC.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZ_GEC.Appearance.ForeColor = System.Drawing.Color.White
        Me.VAZ_GEC.Appearance.Options.UseBackColor = True
        Me.VAZ_GEC.Appearance.Options.UseFont = True
        Me.VAZ_GEC.Appearance.Options.UseForeColor = True
        Me.VAZ_GEC.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.VAZ_GEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZ_GEC.Location = New System.Drawing.Point(233, 1)
        Me.VAZ_GEC.Margin = New System.Windows.Forms.Padding(1)
        Me.VAZ_GEC.Name = "VAZ_GEC"
        Me.VAZ_GEC.Size = New System.Drawing.Size(115, 38)
        Me.VAZ_GEC.TabIndex = 2
        Me.VAZ_GEC.Text = "VAZ_GEC"
        '
        'JIRA_ISTEK
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 426)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JIRA_ISTEK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JIRA_ISTEK"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.BASLIK_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACIKLAMA_TXT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ACIKLAMA.ResumeLayout(False)
        Me.ACIKLAMA.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As MyTableLayoutPanel
    Friend WithEvents BASLIK As System.Windows.Forms.Label
    Friend WithEvents BASLIK_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ACIKLAMA_TXT As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents ACIKLAMA As System.Windows.Forms.Label
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents FORMM As System.Windows.Forms.Label
    Friend WithEvents KULLANICI As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As MyTableLayoutPanel
    Friend WithEvents DOSYADAN_AL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GONDER As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents KAPATT As Button
	Friend WithEvents VAZ_GEC As DevExpress.XtraEditors.SimpleButton
End Class
