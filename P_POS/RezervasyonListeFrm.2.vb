' Wires the load, button-click and grid cell-drawing handlers at construction. It then handles
' closing, with Escape routed through the close button, saves the grid layout to an XML file
' beside the executable, and pauses layout while the form is resized.
Partial Public Class RezervasyonListeFrm

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf rezervasyon_liste_Load
        AddHandler REZERVASYONU_AC.Click, AddressOf secilirezarvasyonuac_Click
        AddHandler REZERVASYONU_SIL.Click, AddressOf REZERVASYONU_SIL_Click
        AddHandler GW.CustomDrawCell, AddressOf Alternatif_satirRengi_CustomDrawCell
    End Sub

    Private Sub KAPAT_Click(sender As System.Object, e As System.EventArgs) Handles KAPAT.Click
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub GORUNUM_KAYDET_Click(sender As System.Object, e As System.EventArgs) Handles GORUNUM_KAYDET.Click
        ' The path is fixed, so every save targets the same file in the startup folder.
        GW.SaveLayoutToXml(Application.StartupPath + "\RZV_GORUNUN.XML")
    End Sub
    Private Sub rezervasyon_liste_FRMX_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            KAPAT.PerformClick()
        End If
    End Sub
    Private Sub RezervasyonListeFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GRD.DataSource = Nothing
    End Sub
    Protected Overrides Sub OnResizeBegin(e As System.EventArgs)
        ' Paired with ResumeLayout in OnResizeEnd, so child layout runs once when the resize ends
        ' rather than at every resize step.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub
    Protected Overrides Sub OnResizeEnd(e As System.EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

End Class
