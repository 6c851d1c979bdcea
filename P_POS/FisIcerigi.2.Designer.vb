<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FisIcerigi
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FisIcerigi))
        Me.FisiEkranaAl = New System.Windows.Forms.Button()
        Me.Kapat = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FisiEkranaAl
        '
        Me.FisiEkranaAl.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.FisiEkranaAl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FisiEkranaAl.FlatAppearance.BorderSize = 0
        Me.FisiEkranaAl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FisiEkranaAl.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.FisiEkranaAl.ForeColor = System.Drawing.Color.White
        Me.FisiEkranaAl.Location = New System.Drawing.Point(0, 0)
        Me.FisiEkranaAl.Margin = New System.Windows.Forms.Padding(0)
        Me.FisiEkranaAl.Name = "FisiEkranaAl"
        Me.FisiEkranaAl.Size = New System.Drawing.Size(324, 55)
        Me.FisiEkranaAl.TabIndex = 4
        Me.FisiEkranaAl.Text = "Fişi ekrana al"
        Me.FisiEkranaAl.UseVisualStyleBackColor = False
        '
        'Kapat
        '
        Me.Kapat.BackColor = System.Drawing.Color.White
        Me.Kapat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kapat.FlatAppearance.BorderSize = 0
        Me.Kapat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Kapat.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Kapat.ForeColor = System.Drawing.Color.White
        Me.Kapat.Image = My.Resources.Resources.kapat
        Me.Kapat.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Kapat.Location = New System.Drawing.Point(325, 0)
        Me.Kapat.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Kapat.Name = "Kapat"
        Me.Kapat.Size = New System.Drawing.Size(59, 55)
        Me.Kapat.TabIndex = 5
        Me.Kapat.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 496)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(384, 55)
        Me.Panel1.TabIndex = 7
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FisiEkranaAl, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Kapat, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(384, 55)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'FisIcerigi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 551)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "FisIcerigi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fiş içeriği"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
