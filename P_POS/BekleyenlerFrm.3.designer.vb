<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BekleyenlerFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BekleyenlerFrm))
        Me.ANA_GRUPLAR = New P_POS.MyTableLayoutPanel()
        Me.TableLayoutPanel1 = New P_POS.MyTableLayoutPanel()
        Me.FK_BEKLEYENLER = New System.Windows.Forms.Label()
        Me.KAPAT = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ANA_GRUPLAR
        '
        Me.ANA_GRUPLAR.ColumnCount = 1
        Me.ANA_GRUPLAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_GRUPLAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ANA_GRUPLAR.Location = New System.Drawing.Point(0, 40)
        Me.ANA_GRUPLAR.Margin = New System.Windows.Forms.Padding(0)
        Me.ANA_GRUPLAR.Name = "ANA_GRUPLAR"
        Me.ANA_GRUPLAR.RowCount = 1
        Me.ANA_GRUPLAR.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ANA_GRUPLAR.Size = New System.Drawing.Size(385, 311)
        Me.ANA_GRUPLAR.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FK_BEKLEYENLER, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ANA_GRUPLAR, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.KAPAT, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(385, 401)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'FK_BEKLEYENLER
        '
        Me.FK_BEKLEYENLER.BackColor = System.Drawing.Color.White
        Me.FK_BEKLEYENLER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FK_BEKLEYENLER.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.FK_BEKLEYENLER.ForeColor = System.Drawing.Color.Black
        Me.FK_BEKLEYENLER.Location = New System.Drawing.Point(0, 0)
        Me.FK_BEKLEYENLER.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.FK_BEKLEYENLER.Name = "FK_BEKLEYENLER"
        Me.FK_BEKLEYENLER.Size = New System.Drawing.Size(385, 39)
        Me.FK_BEKLEYENLER.TabIndex = 8
        Me.FK_BEKLEYENLER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAPAT
        '
        Me.KAPAT.BackColor = System.Drawing.Color.Crimson
        Me.KAPAT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KAPAT.FlatAppearance.BorderSize = 0
        Me.KAPAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KAPAT.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.KAPAT.ForeColor = System.Drawing.Color.White
        Me.KAPAT.Image = Global.P_POS.My.Resources.Resources.frmKapat
        Me.KAPAT.Location = New System.Drawing.Point(0, 351)
        Me.KAPAT.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.KAPAT.Name = "KAPAT"
        Me.KAPAT.Size = New System.Drawing.Size(384, 49)
        Me.KAPAT.TabIndex = 9
        Me.KAPAT.UseVisualStyleBackColor = False
        '
        'BekleyenlerFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 401)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BekleyenlerFrm"
        Me.Opacity = 0.98R
        Me.Text = "FK_BEKLEYNLER"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As MyTableLayoutPanel
End Class
