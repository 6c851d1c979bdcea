' A dialog that shows a customer's installment-sale settings in editors and writes edits back to
' the CARI table. The constructor stores the customer id, the group id and a flag. On load, the
' flag decides whether values are read by group id or by customer id, and then the form's language
' is applied. Confirming updates the customer's row, adds a change-log row and closes the form.
' Cancelling only sets the dialog result.
Partial Public Class TaksitBilgileri
    Private ReadOnly _cari As Long
    Private ReadOnly _yeniKaydedildi As Boolean
    Private ReadOnly _cariGrup As Long
    Public Sub New(ByVal cari As Long, cariGrup As Long, ByVal yeniKaydedildi As Boolean)
        _cari = cari
        _cariGrup = cariGrup
        _yeniKaydedildi = yeniKaydedildi

        InitializeComponent()
    End Sub
    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TaksitBilgileri_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TaksitBilgileriniAl()
        Dil.Change(Me)
    End Sub

    Private Sub TaksitBilgileriniAl()
        Dim dt As Utility.ResultDataTable
        ' For a newly saved customer, the form is prefilled from the group's procedure. Otherwise
        ' the customer's own stored values are read.
        If _yeniKaydedildi Then
            dt = DblServer.GetDataTable("EXEC POS_CARI_GRUP_TAKSIT_BILGILERI @ID=" & _cariGrup)
        Else
            dt = DblServer.GetDataTable("EXEC POS_CARI_TAKSIT @ID=" & _cari)
        End If

        TaksitBilgileriniAta(dt)
    End Sub

    Private Sub TaksitBilgileriniAta(dt As Utility.ResultDataTable)
        ' Only the first row is used. When no table comes back, the editors keep their designer
        ' values.
        If dt.NotNothing Then
            AKSITLI_SATIS_CARISI_CHECK.Checked = conv.CBool_(dt.Value.Rows(0)("TAKSITLI_SATIS_CARISI"), False)
            TAKSIT_GUNU_TXT.EditValue = dt.Value.Rows(0)("TAKSIT_GUNU")
            TAKSIT_KESIM_GUNU_TXT.EditValue = dt.Value.Rows(0)("TAKSIT_KESIM_GUNU")
            TAKSIT_SAYISI_TXT.EditValue = dt.Value.Rows(0)("TAKSIT_SAYISI")
            MAX_TAKSIT_SAYISI_TXT.EditValue = dt.Value.Rows(0)("MAX_TAKSIT_SAYISI")
            PESINAT_YUZDESI_TXT.EditValue = dt.Value.Rows(0)("PESINAT_YUZDESI")
        End If
    End Sub


    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' An empty or non-numeric entry is written as 0 through the fallback argument, and the
        ' checkbox is written as 1 or 0. The update always targets _cari, even when the form was
        ' filled from group data.
        Dim query As String = "UPDATE CARI SET TAKSITLI_SATIS_CARISI =" & conv.CInt_(AKSITLI_SATIS_CARISI_CHECK.Checked, 0) & " ," & vbCrLf & "                  TAKSIT_GUNU =" & conv.Clng_(TAKSIT_GUNU_TXT.Text, 0) & " ," & vbCrLf & "                  TAKSIT_KESIM_GUNU  =" & conv.Clng_(TAKSIT_KESIM_GUNU_TXT.Text, 0) & " , " & vbCrLf & "                  TAKSIT_SAYISI  =" & conv.Clng_(TAKSIT_SAYISI_TXT.Text, 0) & " , " & vbCrLf & "                  MAX_TAKSIT_SAYISI  =" & conv.Clng_(MAX_TAKSIT_SAYISI_TXT.Text, 0) & " , " & vbCrLf & "                  PESINAT_YUZDESI   =" & conv.Clng_(PESINAT_YUZDESI_TXT.Text, 0) & "  " & vbCrLf & "                  WHERE ID = " & _cari

        DblServer.SaveRow(query, True) ' guncelleme sorgusu gonderilmeli
        ' Runs after the update. It logs the customer id with operation code 2, the current user
        ' and the PC id.
        DblServer.SaveRow("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & _cari & ",2," & Kullanici & "," & PcId & ")", True)
        Me.Close()
    End Sub
End Class
