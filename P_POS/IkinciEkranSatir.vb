Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Row shown on the customer-facing screen: a wrapped text label docked at the top and a
''' right-aligned amount label docked at the bottom, tied to a stock item by Stok.
''' </summary>
Partial Public Class IkinciEkranSatir

    ''' <summary>
    ''' When True, Normal leaves the colours unchanged.
    ''' </summary>
    Public TahsilEdildi As Boolean = False
    Public Rkm As LabelControl
    Public Txt As LabelControl
    Public TahsilattanSiralandi As Boolean = False
    Public Barkod As String = String.Empty
    Public Stok As Long

    Public Sub New(stokId As Long)
        Stok = stokId


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Rkm = New LabelControl
        ' The labels are created after InitializeComponent and then added to Controls. Txt is
        ' added before Rkm.
        Txt = New LabelControl
        Controls.Add(Txt)
        Controls.Add(Rkm)

        Txt.AllowHtmlString = True
        Txt.Appearance.BackColor = Color.White
        Txt.Appearance.Font = SatirConst.SatirFont
        Txt.Appearance.Options.UseBackColor = True
        Txt.Appearance.Options.UseFont = True
        Txt.Appearance.Options.UseTextOptions = True
        Txt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ' Vertical auto-size with word wrap lets each label grow in height to fit long text while
        ' its width follows the dock.
        Txt.AutoSizeMode = LabelAutoSizeMode.Vertical
        Txt.BorderStyle = BorderStyles.NoBorder
        Txt.Dock = DockStyle.Top
        Txt.Location = SatirConst.PointZero
        Txt.Margin = SatirConst.PaddingZero
        Txt.Padding = SatirConst.Padding5
        Txt.TabIndex = 0
        Txt.TabStop = False

        Rkm.AllowHtmlString = True
        Rkm.Appearance.BackColor = Color.White
        Rkm.Appearance.Font = SatirConst.SatirFont
        Rkm.Appearance.Options.UseBackColor = True
        Rkm.Appearance.Options.UseFont = True
        Rkm.Appearance.Options.UseTextOptions = True
        ' Far alignment puts the amount at the right edge of the row.
        Rkm.Appearance.TextOptions.HAlignment = HorzAlignment.Far
        Rkm.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Rkm.AutoSizeMode = LabelAutoSizeMode.Vertical
        Rkm.BorderStyle = BorderStyles.NoBorder
        Rkm.Dock = DockStyle.Bottom
        Rkm.Margin = SatirConst.PaddingZero
        Rkm.Padding = SatirConst.Padding5
        Rkm.TabIndex = 1
        Rkm.TabStop = False

    End Sub

    ''' <summary>
    ''' Resets the row and both labels to white, unless the row is marked as collected.
    ''' </summary>
    Public Sub Normal()
        If TahsilEdildi Then Return
        Txt.BackColor = Color.White
        Rkm.BackColor = Color.White
        BackColor = Color.White
    End Sub

    ''' <summary>
    ''' On every paint, the row's own background becomes LightSkyBlue and its width is set to the
    ''' parent's width minus 25. A white set by Normal on the row itself therefore lasts only until
    ''' the next repaint, while the labels keep theirs. Parent must be set before the row paints.
    ''' </summary>
    Private Sub satir_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        BackColor = Color.LightSkyBlue
        Width = Parent.Width - 25
    End Sub
End Class
