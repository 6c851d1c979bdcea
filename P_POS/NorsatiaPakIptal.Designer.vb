<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NorsatiaPakIptal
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
        Me.anaPanel = New P_POS.MyTableLayoutPanel()
        Me.butonpanel = New P_POS.MyTableLayoutPanel()
        Me.VAZGEC = New System.Windows.Forms.Button()
        Me.SIPARISI_AC = New System.Windows.Forms.Button()
        Me.BEKLET = New System.Windows.Forms.Button()
        Me.siparisiVeren = New System.Windows.Forms.Label()
        Me.TELEFON = New System.Windows.Forms.Label()
        Me.siparisiVerenTxt = New System.Windows.Forms.Label()
        Me.telefonTxt = New System.Windows.Forms.Label()
        Me.NorsatiaPaketIptalIstegi = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.anaPanel.SuspendLayout()
        Me.butonpanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 2
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.625!))
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 73.375!))
        Me.anaPanel.Controls.Add(Me.butonpanel, 0, 5)
        Me.anaPanel.Controls.Add(Me.siparisiVeren, 0, 2)
        Me.anaPanel.Controls.Add(Me.TELEFON, 0, 3)
        Me.anaPanel.Controls.Add(Me.siparisiVerenTxt, 1, 2)
        Me.anaPanel.Controls.Add(Me.telefonTxt, 1, 3)
        Me.anaPanel.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 6
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(800, 320)
        Me.anaPanel.TabIndex = 0
        '
        'butonpanel
        '
        Me.butonpanel.BackColor = System.Drawing.Color.White
        Me.butonpanel.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.butonpanel, 2)
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.99999!))
        Me.butonpanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.butonpanel.Controls.Add(Me.SIPARISI_AC, 1, 0)
        Me.butonpanel.Controls.Add(Me.BEKLET, 0, 0)
        Me.butonpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butonpanel.Location = New System.Drawing.Point(0, 257)
        Me.butonpanel.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.butonpanel.Name = "butonpanel"
        Me.butonpanel.RowCount = 1
        Me.butonpanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.butonpanel.Size = New System.Drawing.Size(800, 63)
        Me.butonpanel.TabIndex = 6
        '
        'VAZGEC
        '
        Me.VAZGEC.BackColor = System.Drawing.Color.White
        Me.VAZGEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAZGEC.FlatAppearance.BorderSize = 0
        Me.VAZGEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VAZGEC.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.VAZGEC.ForeColor = System.Drawing.Color.White
        Me.VAZGEC.Image = My.Resources.Resources.kapat
        Me.VAZGEC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VAZGEC.Location = New System.Drawing.Point(740, 0)
        Me.VAZGEC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.VAZGEC.Name = "VAZGEC"
        Me.VAZGEC.Size = New System.Drawing.Size(59, 54)
        Me.VAZGEC.TabIndex = 0
        Me.VAZGEC.TabStop = False
        Me.VAZGEC.UseVisualStyleBackColor = False
        '
        'SIPARISI_AC
        '
        Me.SIPARISI_AC.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.SIPARISI_AC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SIPARISI_AC.FlatAppearance.BorderSize = 0
        Me.SIPARISI_AC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SIPARISI_AC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SIPARISI_AC.ForeColor = System.Drawing.Color.White
        Me.SIPARISI_AC.Location = New System.Drawing.Point(400, 0)
        Me.SIPARISI_AC.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.SIPARISI_AC.Name = "SIPARISI_AC"
        Me.SIPARISI_AC.Size = New System.Drawing.Size(399, 62)
        Me.SIPARISI_AC.TabIndex = 1
        Me.SIPARISI_AC.TabStop = False
        Me.SIPARISI_AC.Text = "paketeaktar"
        Me.SIPARISI_AC.UseVisualStyleBackColor = False
        '
        'BEKLET
        '
        Me.BEKLET.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BEKLET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BEKLET.FlatAppearance.BorderSize = 0
        Me.BEKLET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BEKLET.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.BEKLET.ForeColor = System.Drawing.Color.White
        Me.BEKLET.Location = New System.Drawing.Point(0, 0)
        Me.BEKLET.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.BEKLET.Name = "BEKLET"
        Me.BEKLET.Size = New System.Drawing.Size(399, 62)
        Me.BEKLET.TabIndex = 2
        Me.BEKLET.TabStop = False
        Me.BEKLET.Text = "beklet"
        Me.BEKLET.UseVisualStyleBackColor = False
        '
        'siparisiVeren
        '
        Me.siparisiVeren.AutoSize = True
        Me.siparisiVeren.Dock = System.Windows.Forms.DockStyle.Fill
        Me.siparisiVeren.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.siparisiVeren.Location = New System.Drawing.Point(3, 115)
        Me.siparisiVeren.Name = "siparisiVeren"
        Me.siparisiVeren.Size = New System.Drawing.Size(207, 40)
        Me.siparisiVeren.TabIndex = 0
        Me.siparisiVeren.Text = "siparisiVeren"
        Me.siparisiVeren.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELEFON
        '
        Me.TELEFON.AutoSize = True
        Me.TELEFON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TELEFON.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TELEFON.Location = New System.Drawing.Point(3, 155)
        Me.TELEFON.Name = "TELEFON"
        Me.TELEFON.Size = New System.Drawing.Size(207, 40)
        Me.TELEFON.TabIndex = 1
        Me.TELEFON.Text = "TELEFON"
        Me.TELEFON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'siparisiVerenTxt
        '
        Me.siparisiVerenTxt.AutoSize = True
        Me.siparisiVerenTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.siparisiVerenTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.siparisiVerenTxt.Location = New System.Drawing.Point(216, 115)
        Me.siparisiVerenTxt.Name = "siparisiVerenTxt"
        Me.siparisiVerenTxt.Size = New System.Drawing.Size(581, 40)
        Me.siparisiVerenTxt.TabIndex = 2
        Me.siparisiVerenTxt.Text = "siparisiVeren"
        Me.siparisiVerenTxt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'telefonTxt
        '
        Me.telefonTxt.AutoSize = True
        Me.telefonTxt.BackColor = System.Drawing.Color.White
        Me.telefonTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.telefonTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold)
        Me.telefonTxt.Location = New System.Drawing.Point(216, 155)
        Me.telefonTxt.Name = "telefonTxt"
        Me.telefonTxt.Size = New System.Drawing.Size(581, 40)
        Me.telefonTxt.TabIndex = 3
        Me.telefonTxt.Text = "siparisTutari"
        Me.telefonTxt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NorsatiaPaketIptalIstegi
        '
        Me.NorsatiaPaketIptalIstegi.AutoSize = True
        Me.NorsatiaPaketIptalIstegi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NorsatiaPaketIptalIstegi.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.NorsatiaPaketIptalIstegi.ForeColor = System.Drawing.Color.Crimson
        Me.NorsatiaPaketIptalIstegi.Location = New System.Drawing.Point(3, 0)
        Me.NorsatiaPaketIptalIstegi.Name = "NorsatiaPaketIptalIstegi"
        Me.NorsatiaPaketIptalIstegi.Size = New System.Drawing.Size(734, 55)
        Me.NorsatiaPaketIptalIstegi.TabIndex = 4
        Me.NorsatiaPaketIptalIstegi.Text = "NorsatiaPaketIptalIstegi"
        Me.NorsatiaPaketIptalIstegi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.anaPanel.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.VAZGEC, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NorsatiaPaketIptalIstegi, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(800, 55)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'NorsatiaPakIptal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 320)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "NorsatiaPakIptal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NorsatiaPakIptal"
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.butonpanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents anaPanel As MyTableLayoutPanel
    Friend WithEvents siparisiVeren As Label
    Friend WithEvents TELEFON As Label
    Friend WithEvents siparisiVerenTxt As Label
    Friend WithEvents telefonTxt As Label
    Friend WithEvents NorsatiaPaketIptalIstegi As Label
    Friend WithEvents butonpanel As MyTableLayoutPanel
    Friend WithEvents VAZGEC As Button
    Friend WithEvents SIPARISI_AC As Button
    Friend WithEvents BEKLET As Button
    Friend WithEvents TableLayoutPanel1 As MyTableLayoutPanel
End Class
