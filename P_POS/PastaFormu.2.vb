' Edits one POS_GECICI_DETAY_PASTA record for the detail id given to the constructor, loading it
' from the local database or starting a blank row stamped with the current time. On load, rows
' whose captions contain SAAT, SAYI or FIYAT get masked editors, and the RESIM row is enlarged and
' its index kept so the image button can write file bytes into it. The apply button copies every
' row's field name and value into a hashtable for LocalDataLayer.Save and closes only when no
' error is reported. The other button deletes the stored record by the ID in row 0 and closes.
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports Extensions

Friend Class SeciliSatir
    Public Varmi As Boolean
    Public Satir As Integer = -1
End Class

Public Class PastaFormu

    ''' <summary>
    ''' Parent detail id; it filters the load query and fills POS_GECICI_DETAY on a newly added row.
    ''' </summary>
    Private ReadOnly _posGeciciDetay As Long
    ''' <summary>
    ''' Set by ChangeVGridControl to the RESIM row's index and read by ResimSec_Click.
    ''' </summary>
    Private resimIndex As Integer

    Public Sub New(id As Long)

        InitializeComponent()
        Me._posGeciciDetay = id

    End Sub
    Private Sub PastaFormu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Top <> 0 Then
            Top = 0
        End If
        If Left <> Sabitler.AcilanFormLeft Then
            Left = Sabitler.AcilanFormLeft
        End If
        ' On screens narrower than 1024 pixels the width shrinks so the form ends at the screen's
        ' right edge.
        If Sabitler.ScreenW < 1024 Then
            Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
        End If

        Dim table = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_GECICI_DETAY_PASTA WHERE POS_GECICI_DETAY =" & Me._posGeciciDetay).Value

        ' With no saved record, one unsaved row is added so the grid has something to edit; its ID
        ' stays empty until saved.
        If table.Rows.Count = 0 Then
            Dim row = table.NewRow
            row("TARIH") = DateTime.Now
            row("POS_GECICI_DETAY") = Me._posGeciciDetay
            table.Rows.Add(row)
        End If

        Me.GRD.DataSource = table
        Me.EK_OZELLIK.Text = Sabitler.Dil.Cevir(Me.EK_OZELLIK.Name, False)
        Me.ResimSec.Text = Sabitler.Dil.Cevir("RESIM_SEC", False)
        ChangeVGridControl()
    End Sub

    Private Sub ChangeVGridControl()

        ' Captions are matched before translation, and the ElseIf order means a caption holding
        ' both SAAT and FIYAT gets only the time mask.
        For i = 0 To Me.GRD.Rows.Count - 1
            Dim caption = Me.GRD.Rows(i).Properties().Caption
            Dim dillendiriCaption = Sabitler.Dil.Cevir(caption, False)
            If caption.Contains("SAAT") Then
                AddFormatSaat(i)
            ElseIf caption.Contains("SAYI") Then
                AddFormatRakam(i)
            ElseIf caption.Contains("FIYAT") Then
                AddFormatFiyat(i)
            End If

            If caption = "RESIM" Then
                Me.GRD.Rows(i).Height = 175
                Me.resimIndex = i
            End If

            If dillendiriCaption.ExNotEmpty Then Me.GRD.Rows(i).Properties().Caption = dillendiriCaption.Trim
        Next

        Me.GRD.RowHeaderWidth = 200
        Me.GRD.RecordWidth = Me.GRD.Width - 225

        Me.GRD.Appearance.RowHeaderPanel.Font = New Font("Segoe UI Semibold", 14.25)
        Me.GRD.Appearance.RowHeaderPanel.BackColor = Color.White
        ' Rows 0 and 1 are hidden, but row 0 is still read as the record ID by Button1_Click.
        Me.GRD.Rows(0).Visible = False
        Me.GRD.Rows(1).Visible = False
    End Sub
    Private Sub AddFormatSaat(ByVal index As Integer)
        Dim ri As New RepositoryItemTextEdit()
        With ri.Mask
            ' Simple mask expects four digits shown as HH:MM, so typing 0930 displays 09:30; hour
            ' and minute ranges are not checked.
            .MaskType = MaskType.Simple
            .UseMaskAsDisplayFormat = True
            .EditMask = "##:##"
        End With
        ri.Appearance.Font = New Font("Segoe UI Semibold", 14.25)
        Me.GRD.Rows(index).Properties.RowEdit = ri
    End Sub

    Private Sub AddFormatRakam(ByVal index As Integer)
        Dim ri As New RepositoryItemTextEdit()
        With ri.Mask
            ' Digits only, with no sign or decimal point.
            .EditMask = "[0-9]+"
            .MaskType = MaskType.RegEx
            .UseMaskAsDisplayFormat = True
        End With
        ri.Appearance.Font = New Font("Segoe UI Semibold", 14.25)
        ri.Appearance.Options.UseTextOptions = True
        ri.Appearance.TextOptions.HAlignment = HorzAlignment.Near
        Me.GRD.Rows(index).Properties.RowEdit = ri
    End Sub
    Private Sub AddFormatFiyat(ByVal index As Integer)
        Dim ri As New RepositoryItemTextEdit()
        With ri.Mask
            ' Numeric with two decimals, and AllowMouseWheel is off so scrolling cannot change the
            ' price.
            .EditMask = "n2"
            .MaskType = MaskType.Numeric
            .UseMaskAsDisplayFormat = True
        End With
        ri.Appearance.Font = New Font("Segoe UI Semibold", 14.25)
        ri.Appearance.Options.UseTextOptions = True
        ri.Appearance.TextOptions.HAlignment = HorzAlignment.Near
        ri.AllowMouseWheel = False
        Me.GRD.Rows(index).Properties.RowEdit = ri
    End Sub

    Private Sub FormTasi(sender As Object, e As MouseEventArgs) Handles EK_OZELLIK.MouseDown
        ' Releasing capture and sending a non-client button-down on HTCAPTION lets Windows drag
        ' the form as if its title bar were grabbed.
        Me.EK_OZELLIK.Capture = False
        Const WM_NCLBUTTONDOWN As Integer = &HA1
        Const HTCAPTION As Integer = 2
        Dim msg As Message = Message.Create(Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
        DefWndProc(msg)
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Kapatt()
    End Sub
    Private Sub Kapatt()
        Me.Close()
        MyBase.Dispose()
    End Sub

    Private Sub UYGULAA_Click(sender As Object, e As EventArgs) Handles UYGULAA.Click

        Dim kolonlar = New Hashtable
        kolonlar.Add("IS", "S")
        kolonlar.Add("TABLO", "POS_GECICI_DETAY_PASTA")
        ' Each field name becomes a key; Hashtable.Add throws if a name repeats or equals IS or
        ' TABLO.
        For i = 0 To Me.GRD.Rows.Count - 1
            Dim col = Me.GRD.Rows.Item(i).Properties.FieldName
            Dim value = Me.GRD.GetCellValue(Me.GRD.Rows(i), 0)
            kolonlar.Add(col, value)
        Next

        Using dtl = New LocalDataLayer
            dtl.Save(New ArrayList From {kolonlar}, "Pasta formu", Nothing)
            ' On a save error the form stays open with the user's edits.
            If Not dtl.KayitDurumu.Hatavarmi Then
                Kapatt()
            End If
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' A row that was never saved has no ID, converts to 0 and deletes nothing, yet the form
        ' still closes.
        Dim id = Sabitler.Conv.Clng_(Me.GRD.GetCellValue(Me.GRD.Rows.Item(0), 0), 0L)
        If id > 0 Then
            Dim sqlSilme = "DELETE FROM POS_GECICI_DETAY_PASTA WHERE ID=" & id
            Sabitler.DblLocal.SaveRow(sqlSilme, True)
        End If
        Kapatt()

    End Sub

    Private Sub ResimSec_Click(sender As Object, e As EventArgs) Handles ResimSec.Click
        Dim resimSecFile = New OpenFileDialog With {
            .Title = Sabitler.Dil.Cevir("RESIM_SEC", False),
            .InitialDirectory = "C:\",
            .Filter = "Image Files (*.bmp, *.jpg,*.png)|*.bmp;*.jpg;*.png".ToString,
            .FilterIndex = 2,
            .RestoreDirectory = True
        }
        ' The whole file is read into the RESIM cell; it reaches the database only when apply is
        ' pressed.
        If resimSecFile.ShowDialog = DialogResult.OK Then
            If resimSecFile.FileName <> "" Then
                Me.GRD.SetCellValue(Me.GRD.Rows(Me.resimIndex), 0, File.ReadAllBytes(resimSecFile.FileName))
            End If
        End If
    End Sub
End Class
