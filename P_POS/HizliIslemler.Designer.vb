<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HizliIslemler
    Inherits System.Windows.Forms.Form

    'Form Designer tarafından gerekli
    Private components As System.ComponentModel.IContainer

    'NOT: Aşağıdaki yordam Windows Form Tasarımcısı için gereklidir.
    'Windows Form Tasarımcısı kullanılarak değiştirilebilir.  
    'Kod düzenleyicisini kullanarak değiştirmeyin.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form Tasarımcısı için gereklidir
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.anaPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.yazdirPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.garsonNotlari = New System.Windows.Forms.TableLayoutPanel()
        Me.MasaAdi = New System.Windows.Forms.Label()
        Me.DizaynMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.MUTFAK = New System.Windows.Forms.Button()
        Me.ADISYON = New System.Windows.Forms.Button()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.GARSONA_NOT = New System.Windows.Forms.Button()
        Me.anaPanel.SuspendLayout()
        Me.yazdirPanel.SuspendLayout()
        Me.DizaynMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.nottext, 0, 2)
        Me.anaPanel.Controls.Add(Me.yazdirPanel, 0, 1)
        Me.anaPanel.Controls.Add(Me.garsonNotlari, 0, 3)
        Me.anaPanel.Controls.Add(Me.MasaAdi, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.anaPanel.RowCount = 4
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(500, 500)
        Me.anaPanel.TabIndex = 0
        '
        'nottext
        '
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(3, 133)
        Me.nottext.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.nottext.MaxLength = 150
        Me.nottext.Multiline = True
        Me.nottext.Name = "nottext"
        Me.nottext.Size = New System.Drawing.Size(493, 75)
        Me.nottext.TabIndex = 4
        '
        'yazdirPanel
        '
        Me.yazdirPanel.ColumnCount = 4
        Me.yazdirPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazdirPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazdirPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazdirPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.yazdirPanel.Controls.Add(Me.MUTFAK, 1, 0)
        Me.yazdirPanel.Controls.Add(Me.ADISYON, 0, 0)
        Me.yazdirPanel.Controls.Add(Me.CANCEL, 3, 0)
        Me.yazdirPanel.Controls.Add(Me.GARSONA_NOT, 2, 0)
        Me.yazdirPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.yazdirPanel.Location = New System.Drawing.Point(3, 33)
        Me.yazdirPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.yazdirPanel.Name = "yazdirPanel"
        Me.yazdirPanel.RowCount = 1
        Me.yazdirPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.yazdirPanel.Size = New System.Drawing.Size(494, 100)
        Me.yazdirPanel.TabIndex = 0
        '
        'garsonNotlari
        '
        Me.garsonNotlari.ColumnCount = 2
        Me.garsonNotlari.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.garsonNotlari.Location = New System.Drawing.Point(3, 209)
        Me.garsonNotlari.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.garsonNotlari.Name = "garsonNotlari"
        Me.garsonNotlari.RowCount = 2
        Me.garsonNotlari.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.Size = New System.Drawing.Size(494, 288)
        Me.garsonNotlari.TabIndex = 1
        '
        'MasaAdi
        '
        Me.MasaAdi.AutoSize = True
        Me.MasaAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasaAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MasaAdi.ForeColor = System.Drawing.Color.Crimson
        Me.MasaAdi.Location = New System.Drawing.Point(6, 3)
        Me.MasaAdi.Name = "MasaAdi"
        Me.MasaAdi.Size = New System.Drawing.Size(488, 30)
        Me.MasaAdi.TabIndex = 5
        Me.MasaAdi.Text = "..."
        Me.MasaAdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DizaynMenu
        '
        Me.DizaynMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DIZAYN})
        Me.DizaynMenu.Name = "ContextMenuStrip1"
        Me.DizaynMenu.Size = New System.Drawing.Size(154, 38)
        '
        'DIZAYN
        '
        Me.DIZAYN.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DIZAYN.Name = "DIZAYN"
        Me.DIZAYN.Size = New System.Drawing.Size(153, 34)
        Me.DIZAYN.Text = "DIZAYN"
        '
        'MUTFAK
        '
        Me.MUTFAK.BackColor = System.Drawing.Color.RoyalBlue
        Me.MUTFAK.ContextMenuStrip = Me.DizaynMenu
        Me.MUTFAK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MUTFAK.FlatAppearance.BorderSize = 0
        Me.MUTFAK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.MUTFAK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MUTFAK.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.MUTFAK.ForeColor = System.Drawing.Color.White
        Me.MUTFAK.Image = My.Resources.Resources.print_32
        Me.MUTFAK.Location = New System.Drawing.Point(124, 0)
        Me.MUTFAK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.MUTFAK.Name = "MUTFAK"
        Me.MUTFAK.Size = New System.Drawing.Size(122, 99)
        Me.MUTFAK.TabIndex = 6
        Me.MUTFAK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MUTFAK.UseVisualStyleBackColor = False
        '
        'ADISYON
        '
        Me.ADISYON.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ADISYON.ContextMenuStrip = Me.DizaynMenu
        Me.ADISYON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADISYON.FlatAppearance.BorderSize = 0
        Me.ADISYON.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.ADISYON.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ADISYON.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ADISYON.ForeColor = System.Drawing.Color.White
        Me.ADISYON.Image = My.Resources.Resources.printer_321
        Me.ADISYON.Location = New System.Drawing.Point(1, 0)
        Me.ADISYON.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.ADISYON.Name = "ADISYON"
        Me.ADISYON.Size = New System.Drawing.Size(122, 99)
        Me.ADISYON.TabIndex = 5
        Me.ADISYON.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ADISYON.UseVisualStyleBackColor = False
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.Crimson
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = My.Resources.Resources.frmKapat
        Me.CANCEL.Location = New System.Drawing.Point(370, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(123, 99)
        Me.CANCEL.TabIndex = 4
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'GARSONA_NOT
        '
        Me.GARSONA_NOT.BackColor = System.Drawing.Color.MidnightBlue
        Me.GARSONA_NOT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GARSONA_NOT.Enabled = False
        Me.GARSONA_NOT.FlatAppearance.BorderSize = 0
        Me.GARSONA_NOT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.GARSONA_NOT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GARSONA_NOT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.GARSONA_NOT.ForeColor = System.Drawing.Color.White
        Me.GARSONA_NOT.Image = My.Resources.Resources.ok
        Me.GARSONA_NOT.Location = New System.Drawing.Point(247, 0)
        Me.GARSONA_NOT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.GARSONA_NOT.Name = "GARSONA_NOT"
        Me.GARSONA_NOT.Size = New System.Drawing.Size(122, 99)
        Me.GARSONA_NOT.TabIndex = 3
        Me.GARSONA_NOT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GARSONA_NOT.UseVisualStyleBackColor = False
        '
        'HizliIslemler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "HizliIslemler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HizliIslemler"
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.yazdirPanel.ResumeLayout(False)
        Me.DizaynMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents anaPanel As TableLayoutPanel
    Friend WithEvents yazdirPanel As TableLayoutPanel
    Friend WithEvents garsonNotlari As TableLayoutPanel
    Friend WithEvents GARSONA_NOT As Windows.Forms.Button
    Friend WithEvents CANCEL As Button
    Friend WithEvents nottext As TextBox
    Friend WithEvents MUTFAK As Button
    Friend WithEvents ADISYON As Button
    Friend WithEvents MasaAdi As Label
    Friend WithEvents DizaynMenu As ContextMenuStrip
    Friend WithEvents DIZAYN As ToolStripMenuItem
End Class
