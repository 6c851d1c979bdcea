Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports Extensions
Imports P_POS.Base

''' <summary>
''' Loads the cake-detail record for one pending sale line into a vertical grid, adding an unsaved
''' row stamped with the current time when none is stored yet. Each grid row is then given an editor
''' chosen from its untranslated caption, and its caption is translated. Save sends every row's
''' field name and value to the local data layer. Delete removes the stored record by the ID in the
''' first grid row. The picture row index found while styling is shared with the image picker, which
''' writes file bytes into that cell.
''' </summary>
Partial Public Class PastaFormu
    Private ReadOnly _posGeciciDetay As Long
    ''' <summary>
    ''' Set by ChangeVGridControl; stays 0 if no row is captioned RESIM, so a chosen picture would
    ''' then land in the first row.
    ''' </summary>
    Private resimIndex As Integer

    Public Sub New(id As Long)


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _posGeciciDetay = id
    End Sub
    Private Sub PastaFormu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Top <> 0 Then Top = 0
        If Left <> AcilanFormLeft Then Left = AcilanFormLeft
        ' Keeps the form to the right of the shared left offset on narrow screens, e.g. ScreenW
        ' 800 and AcilanFormLeft 100 give Width 700.
        If ScreenW < 1024 Then Width = ScreenW - AcilanFormLeft

        Dim newRow As DataRow
        Dim table = DblLocal.GetDataTable("SELECT * FROM POS_GECICI_DETAY_PASTA WHERE POS_GECICI_DETAY =" & _posGeciciDetay).Value

        ' Only TARIH and the sale-line key are filled, so ID stays empty until the row is saved.
        If table.Rows.Count = 0 Then
            newRow = table.NewRow
            newRow("TARIH") = DateTime.Now
            newRow("POS_GECICI_DETAY") = _posGeciciDetay
            table.Rows.Add(newRow)
        End If

        GRD.DataSource = table
        EK_OZELLIK.Text = Dil.Cevir(EK_OZELLIK.Name, False)
        ResimSec.Text = Dil.Cevir("RESIM_SEC", False)
        ChangeVGridControl()

    End Sub

    ''' <summary>
    ''' Editors are matched on the original caption before it is replaced, and the checks are
    ''' exclusive, so a caption containing both SAAT and FIYAT gets only the time mask.
    ''' </summary>
    Private Sub ChangeVGridControl()
        Dim str_str As String
        For i As Integer = 0 To GRD.Rows.Count - 1
            Dim str = GRD.Rows(i).Properties.Caption

            str_str = Dil.Cevir(str, False)

            If str.Contains("SAAT") Then
                AddFormatSaat(i)
            ElseIf str.Contains("SAYI") Then
                AddFormatRakam(i)
            ElseIf str.Contains("FIYAT") Then
                AddFormatFiyat(i)
            End If

            If str = "RESIM" Then
                GRD.Rows(i).Height = 175
                resimIndex = i
            End If

            ' An empty translation keeps the original caption.
            If str_str.ExNotEmpty Then
                GRD.Rows(i).Properties.Caption = str_str.Trim
            End If
        Next
        GRD.RowHeaderWidth = 200
        ' With the 200-pixel header this leaves 25 pixels spare, e.g. a 744-pixel grid gives a
        ' 519-pixel record column.
        GRD.RecordWidth = GRD.Width - 225
        GRD.Appearance.RowHeaderPanel.Font = New Font("Segoe UI Semibold", 14.25!)
        GRD.Appearance.RowHeaderPanel.BackColor = Color.White
        ' Needs at least two rows; row 0 stays hidden but is still read as the ID by the delete
        ' handler.
        GRD.Rows.Item(0).Visible = False
        GRD.Rows.Item(1).Visible = False
    End Sub

    Private Sub AddFormatSaat(index As Integer)
        Dim repositorySaat = New Repository.RepositoryItemTextEdit
        repositorySaat.Mask.MaskType = MaskType.Simple
        repositorySaat.Mask.UseMaskAsDisplayFormat = True
        ' Four digits with a fixed colon, e.g. typing 1430 shows 14:30.
        repositorySaat.Mask.EditMask = ("##:##")
        repositorySaat.Appearance.Font = New Font("Segoe UI Semibold", 14.25!)
        GRD.Rows(index).Properties.RowEdit = repositorySaat

    End Sub

    Private Sub AddFormatRakam(index As Integer)
        Dim repositoryNumber = New Repository.RepositoryItemTextEdit
        ' Accepts only one or more digits, with no sign or decimal point.
        repositoryNumber.Mask.EditMask = "[0-9]+"
        repositoryNumber.Mask.MaskType = MaskType.RegEx
        repositoryNumber.Mask.UseMaskAsDisplayFormat = True
        repositoryNumber.Appearance.Font = New Font("Segoe UI Semibold", 14.25!)
        repositoryNumber.Appearance.Options.UseTextOptions = True
        repositoryNumber.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

        GRD.Rows(index).Properties.RowEdit = repositoryNumber

    End Sub

    Private Sub AddFormatFiyat(index As Integer)
        Dim repositoryFiyat = New Repository.RepositoryItemTextEdit
        repositoryFiyat.Mask.EditMask = ("n2")
        repositoryFiyat.Mask.MaskType = MaskType.Numeric
        repositoryFiyat.Mask.UseMaskAsDisplayFormat = True
        repositoryFiyat.Appearance.Font = New Font("Segoe UI Semibold", 14.25!)
        repositoryFiyat.Appearance.Options.UseTextOptions = True
        repositoryFiyat.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        ' Stops scrolling over the price cell from changing its value.
        repositoryFiyat.AllowMouseWheel = False

        GRD.Rows(index).Properties.RowEdit = repositoryFiyat

    End Sub

    Private Sub FormTasi(sender As Object, e As MouseEventArgs) Handles EK_OZELLIK.MouseDown

        EK_OZELLIK.Capture = False

        ' Sends WM_NCLBUTTONDOWN with HTCAPTION so that pressing the heading label drags the form,
        ' which has no control box.
        Dim msg As Message = Message.Create(Handle, &HA1, New IntPtr(2), IntPtr.Zero)
        DefWndProc(msg)
    End Sub


    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Kapatt()

    End Sub
    Private Sub Kapatt()

        Close()
        Dispose()

    End Sub

    Private Sub UYGULAA_Click(sender As Object, e As EventArgs) Handles UYGULAA.Click
        Dim ht As Hashtable = New Hashtable

        ' Hashtable.Add throws on a duplicate key, so grid field names must differ from each other
        ' and from IS and TABLO.
        ht.Add("IS", "S")
        ht.Add("TABLO", "POS_GECICI_DETAY_PASTA")

        For i As Integer = 0 To GRD.Rows.Count - 1

            Dim field = GRD.Rows(i).Properties.FieldName
            Dim caption = GRD.GetCellValue(GRD.Rows(i), 0)
            ht.Add(field, caption)
        Next

        Using lcldl As New LocalDataLayer
            lcldl.Save(New ArrayList From {ht}, "Pasta formu", Nothing)

            ' On a reported error the form stays open, so the entered values are kept.
            If Not lcldl.KayitDurumu.Hatavarmi Then
                Kapatt()

            End If
        End Using
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' An unsaved new row yields the fallback 0, so nothing is deleted, but the form still
        ' closes.
        Dim id = Conv.Clng_(GRD.GetCellValue(GRD.Rows(0), 0), 0L)
        If id > 0 Then
            Dim str = "DELETE FROM POS_GECICI_DETAY_PASTA WHERE ID=" & id
            DblLocal.SaveRow(str, True)
        End If

        Kapatt()
    End Sub

    Private Sub ResimSec_Click(sender As Object, e As EventArgs) Handles ResimSec.Click

        Dim file = New OpenFileDialog With {
        .Title = Dil.Cevir("RESIM_SEC", False),
        .InitialDirectory = "C:\",
       .Filter = "Image Files (*.bmp, *.jpg,*.png)|*.bmp;*.jpg;*.png",
        .FilterIndex = 2,
        .RestoreDirectory = True}

        If file.ShowDialog = DialogResult.OK Then

            If file.FileName <> "" Then
                ' Only the cell changes here; the picture is stored when Save is pressed.
                GRD.SetCellValue(GRD.Rows(resimIndex), 0, IO.File.ReadAllBytes(file.FileName))
            End If

        End If
    End Sub
End Class
