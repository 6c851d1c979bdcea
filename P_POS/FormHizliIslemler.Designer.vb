<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHizliIslemler
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panelAna = New MyTableLayoutPanel()
        Me.panelYazdir = New MyTableLayoutPanel()
        Me.MUTFAK = New System.Windows.Forms.Button()
        Me.DizaynMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DIZAYN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADISYON = New System.Windows.Forms.Button()
        Me.GARSONA_NOT = New System.Windows.Forms.Button()
        Me.garsonNotlari = New MyTableLayoutPanel()
        Me.panelBaslik = New MyTableLayoutPanel()
        Me.CANCEL = New System.Windows.Forms.Button()
        Me.panelText = New MyTableLayoutPanel()
        Me.nottext = New System.Windows.Forms.TextBox()
        Me.MasaAdi = New MyBaslik()
        Me.panelAna.SuspendLayout()
        Me.panelYazdir.SuspendLayout()
        Me.DizaynMenu.SuspendLayout()
        Me.panelBaslik.SuspendLayout()
        Me.panelText.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelAna
        '
        Me.panelAna.ColumnCount = 1
        Me.panelAna.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.Controls.Add(Me.panelYazdir, 0, 1)
        Me.panelAna.Controls.Add(Me.panelText, 0, 2)
        Me.panelAna.Controls.Add(Me.garsonNotlari, 0, 3)
        Me.panelAna.Controls.Add(Me.panelBaslik, 0, 0)
        Me.panelAna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAna.Location = New System.Drawing.Point(0, 0)
        Me.panelAna.Name = "panelAna"
        Me.panelAna.Padding = New System.Windows.Forms.Padding(3)
        Me.panelAna.RowCount = 4
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.panelAna.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAna.Size = New System.Drawing.Size(500, 500)
        Me.panelAna.TabIndex = 0
        '
        'panelYazdir
        '
        Me.panelYazdir.ColumnCount = 3
        Me.panelYazdir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.panelYazdir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.panelYazdir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.panelYazdir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelYazdir.Controls.Add(Me.MUTFAK, 1, 0)
        Me.panelYazdir.Controls.Add(Me.ADISYON, 0, 0)
        Me.panelYazdir.Controls.Add(Me.GARSONA_NOT, 2, 0)
        Me.panelYazdir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelYazdir.Location = New System.Drawing.Point(3, 63)
        Me.panelYazdir.Margin = New System.Windows.Forms.Padding(0)
        Me.panelYazdir.Name = "panelYazdir"
        Me.panelYazdir.RowCount = 1
        Me.panelYazdir.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelYazdir.Size = New System.Drawing.Size(494, 100)
        Me.panelYazdir.TabIndex = 0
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
        Me.MUTFAK.Image = Global.P_POS.My.Resources.Resources.print_32
        Me.MUTFAK.Location = New System.Drawing.Point(165, 0)
        Me.MUTFAK.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.MUTFAK.Name = "MUTFAK"
        Me.MUTFAK.Size = New System.Drawing.Size(163, 99)
        Me.MUTFAK.TabIndex = 6
        Me.MUTFAK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MUTFAK.UseVisualStyleBackColor = False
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
        Me.ADISYON.Image = Global.P_POS.My.Resources.Resources.printer_321
        Me.ADISYON.Location = New System.Drawing.Point(1, 0)
        Me.ADISYON.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.ADISYON.Name = "ADISYON"
        Me.ADISYON.Size = New System.Drawing.Size(163, 99)
        Me.ADISYON.TabIndex = 5
        Me.ADISYON.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ADISYON.UseVisualStyleBackColor = False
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
        Me.GARSONA_NOT.Image = Global.P_POS.My.Resources.Resources.ok
        Me.GARSONA_NOT.Location = New System.Drawing.Point(329, 0)
        Me.GARSONA_NOT.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.GARSONA_NOT.Name = "GARSONA_NOT"
        Me.GARSONA_NOT.Size = New System.Drawing.Size(165, 99)
        Me.GARSONA_NOT.TabIndex = 3
        Me.GARSONA_NOT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GARSONA_NOT.UseVisualStyleBackColor = False
        '
        'garsonNotlari
        '
        Me.garsonNotlari.ColumnCount = 2
        Me.garsonNotlari.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.garsonNotlari.Location = New System.Drawing.Point(3, 239)
        Me.garsonNotlari.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.garsonNotlari.Name = "garsonNotlari"
        Me.garsonNotlari.RowCount = 2
        Me.garsonNotlari.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.garsonNotlari.Size = New System.Drawing.Size(494, 258)
        Me.garsonNotlari.TabIndex = 1
        '
        'panelBaslik
        '
        Me.panelBaslik.ColumnCount = 2
        Me.panelBaslik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelBaslik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panelBaslik.Controls.Add(Me.MasaAdi, 0, 0)
        Me.panelBaslik.Controls.Add(Me.CANCEL, 1, 0)
        Me.panelBaslik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelBaslik.Location = New System.Drawing.Point(3, 3)
        Me.panelBaslik.Margin = New System.Windows.Forms.Padding(0)
        Me.panelBaslik.Name = "panelBaslik"
        Me.panelBaslik.RowCount = 1
        Me.panelBaslik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelBaslik.Size = New System.Drawing.Size(494, 60)
        Me.panelBaslik.TabIndex = 5
        '
        'CANCEL
        '
        Me.CANCEL.BackColor = System.Drawing.Color.White
        Me.CANCEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CANCEL.FlatAppearance.BorderSize = 0
        Me.CANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.CANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CANCEL.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CANCEL.ForeColor = System.Drawing.Color.White
        Me.CANCEL.Image = Global.P_POS.My.Resources.Resources.kapat
        Me.CANCEL.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CANCEL.Location = New System.Drawing.Point(435, 0)
        Me.CANCEL.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CANCEL.Name = "CANCEL"
        Me.CANCEL.Size = New System.Drawing.Size(58, 59)
        Me.CANCEL.TabIndex = 4
        Me.CANCEL.UseVisualStyleBackColor = False
        '
        'panelText
        '
        Me.panelText.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.panelText.ColumnCount = 1
        Me.panelText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelText.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelText.Controls.Add(Me.nottext, 0, 0)
        Me.panelText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelText.Location = New System.Drawing.Point(5, 168)
        Me.panelText.Margin = New System.Windows.Forms.Padding(2, 5, 2, 2)
        Me.panelText.Name = "panelText"
        Me.panelText.RowCount = 1
        Me.panelText.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelText.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.panelText.Size = New System.Drawing.Size(490, 68)
        Me.panelText.TabIndex = 5
        '
        'nottext
        '
        Me.nottext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nottext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nottext.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.nottext.Location = New System.Drawing.Point(2, 2)
        Me.nottext.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.nottext.MaxLength = 150
        Me.nottext.Multiline = True
        Me.nottext.Name = "nottext"
        Me.nottext.Size = New System.Drawing.Size(485, 64)
        Me.nottext.TabIndex = 4
        '
        'MasaAdi
        '
        Me.MasaAdi.BackColor = System.Drawing.Color.White
        Me.MasaAdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasaAdi.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.MasaAdi.ForeColor = System.Drawing.Color.Crimson
        Me.MasaAdi.Location = New System.Drawing.Point(0, 0)
        Me.MasaAdi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MasaAdi.Name = "MasaAdi"
        Me.MasaAdi.Size = New System.Drawing.Size(434, 59)
        Me.MasaAdi.TabIndex = 0
        Me.MasaAdi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormHizliIslemler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.Controls.Add(Me.panelAna)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormHizliIslemler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HizliIslemler"
        Me.panelAna.ResumeLayout(False)
        Me.panelYazdir.ResumeLayout(False)
        Me.DizaynMenu.ResumeLayout(False)
        Me.panelBaslik.ResumeLayout(False)
        Me.panelText.ResumeLayout(False)
        Me.panelText.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panelAna As MyTableLayoutPanel
    Friend WithEvents panelYazdir As MyTableLayoutPanel
    Friend WithEvents garsonNotlari As MyTableLayoutPanel
    Friend WithEvents GARSONA_NOT As Button
    Friend WithEvents CANCEL As Button
    Friend WithEvents nottext As TextBox
    Friend WithEvents MUTFAK As Button
    Friend WithEvents ADISYON As Button
    Friend WithEvents MasaAdi As MyBaslik
    Friend WithEvents DizaynMenu As ContextMenuStrip
    Friend WithEvents DIZAYN As ToolStripMenuItem
    Friend WithEvents panelBaslik As MyTableLayoutPanel
    Friend WithEvents panelText As MyTableLayoutPanel
End Class
