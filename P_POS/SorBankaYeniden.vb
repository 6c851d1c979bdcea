Imports CashRegister

''' <summary>
''' Asked by GenericCashRegister.BankaYenidenDene when the register reports a bank (card) failure:
''' the cashier chooses to try the bank again, take the amount in cash, or cancel. Closing the
''' dialog without a choice counts as Cancel.
''' </summary>
Public Class SorBankaYeniden
    Inherits System.Windows.Forms.Form

    Public Property RefreshType As BankErrorRefreshType = BankErrorRefreshType.Cancel

    Public Sub New(Optional message As String = "")
        Text = "B A N K A"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Drawing.Size(420, 170)

        Dim mesaj As New Label With {.Text = If(String.IsNullOrWhiteSpace(message), "Banka işlemi başarısız oldu.", message),
                                     .Location = New Drawing.Point(12, 12), .Size = New Drawing.Size(396, 90)}
        Controls.Add(mesaj)
        Controls.Add(Buton("Bankayı Tekrar Dene", 12, BankErrorRefreshType.Bank))
        Controls.Add(Buton("Nakit Al", 146, BankErrorRefreshType.Cash))
        Controls.Add(Buton("İptal", 280, BankErrorRefreshType.Cancel))
    End Sub

    Private Function Buton(baslik As String, x As Integer, tip As BankErrorRefreshType) As Button
        Dim b As New Button With {.Text = baslik, .Location = New Drawing.Point(x, 115), .Size = New Drawing.Size(128, 42)}
        AddHandler b.Click, Sub()
                                RefreshType = tip
                                DialogResult = If(tip = BankErrorRefreshType.Cancel, DialogResult.Cancel, DialogResult.OK)
                                Close()
                            End Sub
        Return b
    End Function
End Class
