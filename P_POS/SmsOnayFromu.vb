' Verifies a phone number by texting a random code and checking what the user types back. Pressing
' send stores a fresh code in onayKodu and sends it to the number given to the constructor. OK
' compares the typed entry with that code and sets Status, which the caller reads once the form
' closes.
Imports System.ComponentModel
Imports System.Security.Cryptography

Partial Public Class SmsOnayFromu
    Public Status As Boolean = False
    ReadOnly _telefon As String
    Dim onayKodu As Integer

    Public Sub New(telefon As String)
        _telefon = telefon
        InitializeComponent()
    End Sub

    Private Sub klvyy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles klvyy.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " + Me.Name)
    End Sub
    Private Sub VAZGEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VAZGEC.Click
        Status = False
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TaksitBilgileri_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)

    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        ' onayKodu stays 0 until a code has been sent, so pressing OK before sending always leaves
        ' Status False.
        If onayKodu > 0 AndAlso onayKodu = Conv.CInt_(kod.Text, 0) Then Status = True Else Status = False
        Close()
    End Sub

    Private Sub SEND_SMS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SEND_SMS.Click
        Using rnd = RandomNumberGenerator.Create()
            Dim bytes(3) As Byte
            rnd.GetBytes(bytes)
            ' The remainder is 0 to 88999, so codes run from 10000 to 98999 and always have five
            ' digits; for example, 123456 mod 89000 gives 34456, which becomes 44456.
            onayKodu = 10000 + CInt(BitConverter.ToUInt32(bytes, 0) Mod 89000UI)
        End Using
        If SmsClass.GetInstance.SendOnay(_telefon, onayKodu.ToString()) Then labelGonderildi.Text = "Gönderildi" Else labelGonderildi.Text = "Hata"
    End Sub


End Class
