''' <summary>
''' Manages a reservation form that shows the location's tables as a tree and validates its date and
''' phone inputs. RecursiveTreeAdd builds the tree from POS_MASA rows, nesting each row under the
''' row whose ID equals its USTID. Clicking the tree selects the node under the cursor. Escape or
''' the close button closes the form.
''' </summary>
Public Class rezervasyonFrm
    Private _masaId As Long
    Private _bolumId As Long
    Private _masaAd As String
    Private _bolumAd As String

    Public RezervasyNo As Long

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf rezervasyon_Load
        AddHandler TW.NodeMouseClick, AddressOf tw_NodeMouseClick
        AddHandler KAYIT.Click, AddressOf kaydet_Click
        AddHandler MASA_EKLE.Click, AddressOf ASA_EKLE_Click
        AddHandler MASA_CIKAR.Click, AddressOf MASA_CIKAR_Click
        AddHandler YENI.Click, AddressOf yeni_Click
    End Sub

    ''' <summary>
    ''' Adds every row whose USTID equals catid under parentNode, then recurses with that row's ID.
    ''' Each call re-queries the whole location. Because catid is ByRef, each recursion returns the
    ''' new node's Tag (the original catid) to restore it. Example: rows 5 (parent 0) and 7 (parent
    ''' 5) give node 5 (Tag 0, tooltip "5~0") and child 7 (Tag 5).
    ''' </summary>
    Public Function RecursiveTreeAdd(ByRef parentNode As TreeNode, ByRef catid As Integer) As Integer
        Using dt1 = Sabitler.DblLocal.GetDataTable("SELECT ID, USTID,AD FROM POS_MASA  WHERE LOKASYON = " & Sabitler.Lokasyon)
            For ix As Integer = 0 To dt1.Rows.Count - 1
                If Sabitler.CInt_(dt1.Rows(ix)(1), 0) = catid Then
                    Dim newText As String = dt1.Rows(ix)(2).ToString()
                    Dim newNode As TreeNode = parentNode.Nodes.Add(newText)
                    newNode.Tag = catid
                    newNode.ToolTipText = dt1.Rows(ix)(0).ToString() & "~" & dt1.Rows(ix)(1).ToString()
                    catid = Sabitler.CInt_(dt1.Rows(ix)(0), 0)
                    Dim newid As Integer = RecursiveTreeAdd(newNode, catid)
                    catid = newid
                End If
                ' The return fires on the last row, so an empty table falls through to 0.
                If ix = dt1.Rows.Count - 1 Then
                    Return Sabitler.CInt_(parentNode.Tag, 0)
                End If
            Next
        End Using

        Return 0
    End Function
    Private Sub kapat_Click_1(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub TARIH_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles TARIH_TXT.TextChanged
        Dim secilenTarih As Date
        ' An empty date, or a parsed date before today, is reset to today and shown in red.
        If TARIH_TXT.Text.Trim = "" OrElse (Date.TryParse(TARIH_TXT.Text, secilenTarih) AndAlso secilenTarih < Date.Now.Date) Then
            TARIH_TXT.EditValue = Date.Now.Date
            TARIH_TXT.ForeColor = Color.Red
        Else
            TARIH_TXT.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TELEFON_TXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TELEFON_TXT.KeyPress
        ' Backspace passes through. A comma becomes a period, "c" or "C" clears the field, and any
        ' other non-digit is blocked.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) = 44 Then
                e.KeyChar = ChrW(46)
            ElseIf Asc(e.KeyChar) = 46 Then
                e.KeyChar = ChrW(46)
            ElseIf e.KeyChar = "c" Or e.KeyChar = "C" Then
                e.Handled = True
                TELEFON_TXT.Text = ""
                TELEFON_TXT.Focus()
            ElseIf Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub rezervasyonFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    Private Sub TW_Click(sender As Object, e As EventArgs) Handles TW.Click
        TW.SelectedNode = TW.GetNodeAt(TW.PointToClient(Cursor.Position))
    End Sub

    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        ' SuspendLayout here pairs with ResumeLayout in OnResizeEnd, so layout runs once after the
        ' drag ends.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

End Class
