<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MutfagaNotGonder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MutfagaNotGonder))
        Me.anaPanel = New P_POS.MyTableLayoutPanel
        Me.Yazicilar = New P_POS.MyTableLayoutPanel
        Me.baslikPanel = New System.Windows.Forms.TableLayoutPanel
        Me.BIR_YAZICI_SECINIZ = New System.Windows.Forms.Label
        Me.YAZDIRMA = New System.Windows.Forms.Label
        Me.notuTxt = New System.Windows.Forms.TextBox
        Me.anaPanel.SuspendLayout()
        Me.baslikPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'anaPanel
        '
        Me.anaPanel.BackColor = System.Drawing.Color.White
        Me.anaPanel.ColumnCount = 1
        Me.anaPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Controls.Add(Me.Yazicilar, 0, 2)
        Me.anaPanel.Controls.Add(Me.baslikPanel, 0, 0)
        Me.anaPanel.Controls.Add(Me.notuTxt, 0, 1)
        Me.anaPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.anaPanel.Location = New System.Drawing.Point(0, 0)
        Me.anaPanel.Name = "anaPanel"
        Me.anaPanel.RowCount = 3
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.anaPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.anaPanel.Size = New System.Drawing.Size(750, 500)
        Me.anaPanel.TabIndex = 10
        '
        'Yazicilar
        '
        Me.Yazicilar.BackColor = System.Drawing.Color.White
        Me.Yazicilar.ColumnCount = 1
        Me.Yazicilar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Yazicilar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.Yazicilar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Yazicilar.Location = New System.Drawing.Point(1, 120)
        Me.Yazicilar.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Yazicilar.Name = "Yazicilar"
        Me.Yazicilar.RowCount = 1
        Me.Yazicilar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Yazicilar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 380.0!))
        Me.Yazicilar.Size = New System.Drawing.Size(749, 380)
        Me.Yazicilar.TabIndex = 7
        '
        'baslikPanel
        '
        Me.baslikPanel.ColumnCount = 2
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.6!))
        Me.baslikPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.4!))
        Me.baslikPanel.Controls.Add(Me.BIR_YAZICI_SECINIZ, 0, 0)
        Me.baslikPanel.Controls.Add(Me.YAZDIRMA, 1, 0)
        Me.baslikPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.baslikPanel.Location = New System.Drawing.Point(0, 0)
        Me.baslikPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.baslikPanel.Name = "baslikPanel"
        Me.baslikPanel.RowCount = 1
        Me.baslikPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.baslikPanel.Size = New System.Drawing.Size(750, 60)
        Me.baslikPanel.TabIndex = 8
        '
        'BIR_YAZICI_SECINIZ
        '
        Me.BIR_YAZICI_SECINIZ.AutoSize = True
        Me.BIR_YAZICI_SECINIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BIR_YAZICI_SECINIZ.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
        Me.BIR_YAZICI_SECINIZ.Image = CType(resources.GetObject("BIR_YAZICI_SECINIZ.Image"), System.Drawing.Image)
        Me.BIR_YAZICI_SECINIZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BIR_YAZICI_SECINIZ.Location = New System.Drawing.Point(3, 0)
        Me.BIR_YAZICI_SECINIZ.Name = "BIR_YAZICI_SECINIZ"
        Me.BIR_YAZICI_SECINIZ.Size = New System.Drawing.Size(575, 60)
        Me.BIR_YAZICI_SECINIZ.TabIndex = 8
        Me.BIR_YAZICI_SECINIZ.Text = "     BIR_YAZICI_SECINIZ"
        Me.BIR_YAZICI_SECINIZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'YAZDIRMA
        '
        Me.YAZDIRMA.Dock = System.Windows.Forms.DockStyle.Right
        Me.YAZDIRMA.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
        Me.YAZDIRMA.Image = CType(My.Resources.Resources.close_window_48_3, System.Drawing.Image)
        Me.YAZDIRMA.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.YAZDIRMA.Location = New System.Drawing.Point(674, 0)
        Me.YAZDIRMA.Name = "YAZDIRMA"
        Me.YAZDIRMA.Size = New System.Drawing.Size(73, 60)
        Me.YAZDIRMA.TabIndex = 9
        Me.YAZDIRMA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'notuTxt
        '
        Me.notuTxt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.notuTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.notuTxt.Font = New System.Drawing.Font("Segoe UI Semibold", 10.75!, System.Drawing.FontStyle.Bold)
        Me.notuTxt.Location = New System.Drawing.Point(3, 63)
        Me.notuTxt.Multiline = True
        Me.notuTxt.Name = "notuTxt"
        Me.notuTxt.Size = New System.Drawing.Size(744, 54)
        Me.notuTxt.TabIndex = 9
        '
        'MutfagaNotGonder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 500)
        Me.Controls.Add(Me.anaPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MutfagaNotGonder"
        Me.Text = "MutfagaNotGonder"
        Me.anaPanel.ResumeLayout(False)
        Me.anaPanel.PerformLayout()
        Me.baslikPanel.ResumeLayout(False)
        Me.baslikPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
