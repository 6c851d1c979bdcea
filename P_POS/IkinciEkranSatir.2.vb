' Builds one row control for the second screen: a word-wrapping HTML label docked at the top for
' text and a right-aligned one docked at the bottom for the figure. Both labels grow vertically
' with their content. Normal restores white colours unless the row is marked as collected, and
' every paint sizes the row to its parent.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class IkinciEkranSatir
	Public TahsilEdildi As Boolean = False
	Public Rkm As LabelControl
	Public Txt As LabelControl
	Public TahsilattanSiralandi As Boolean = False
	Public Barkod As String = String.Empty
	Public Stok As Long
	Public Sub New(stokId As Long)
		Stok = stokId
		InitializeComponent()
		Rkm = New LabelControl
		Txt = New LabelControl
		Controls.Add(Txt)
		Controls.Add(Rkm)

		Txt.AllowHtmlString = True
		Txt.Appearance.BackColor = Color.White
		Txt.Appearance.Font = SatirConst.SatirFont
		Txt.Appearance.Options.UseBackColor = True
		Txt.Appearance.Options.UseFont = True
		Txt.Appearance.Options.UseTextOptions = True
		Txt.Appearance.TextOptions.WordWrap = WordWrap.Wrap
		' Vertical auto-size with wrapping lets the label's height follow the number of wrapped
		' lines while docking fixes its width.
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
		Rkm.Appearance.TextOptions.HAlignment = HorzAlignment.Far
		Rkm.Appearance.TextOptions.WordWrap = WordWrap.Wrap
		Rkm.AutoSizeMode = LabelAutoSizeMode.Vertical
		Rkm.BorderStyle = BorderStyles.NoBorder
		Rkm.Dock = DockStyle.Bottom
		Rkm.Margin = SatirConst.PaddingZero
		Rkm.Padding = SatirConst.Padding5
		Rkm.TabIndex = 1
		Rkm.TabStop = False
	End Sub

	Public Sub Normal()
		' A row flagged as collected keeps whatever colours it already has.
		If Not TahsilEdildi Then
			Txt.BackColor = Color.White
			Rkm.BackColor = Color.White
			BackColor = Color.White
		End If
	End Sub

	Private Sub satir_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		BackColor = Color.LightSkyBlue

		' Parent must be set before the first paint. For example, a parent 400 wide gives a row
		' 375 wide.
		Width = Parent.Width - 25
	End Sub


End Class
