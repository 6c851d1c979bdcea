Imports Extensions

''' <summary>
''' Sends the program's text messages (credit sale, package on its way, approval code) through
''' the SMS service proxy (endpoint "smsserviceSoap" in the config). The account is read from the
''' appSettings keys SmsKullanici and SmsSifre; without them nothing is sent.
''' </summary>
Public Class SmsClass
    Private Shared ReadOnly Lazy As New Lazy(Of SmsClass)(Function() New SmsClass)
    Public Shared ReadOnly Property GetInstance() As SmsClass
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

    Public Function Send(telefon As String, mesaj As String) As Boolean
        Dim kullanici = System.Configuration.ConfigurationManager.AppSettings("SmsKullanici")
        Dim sifre = System.Configuration.ConfigurationManager.AppSettings("SmsSifre")
        If kullanici.ExEmpty OrElse telefon.ExEmpty OrElse mesaj.ExEmpty Then Return False
        Try
            Using client As New SMS.smsserviceSoapClient("smsserviceSoap")
                Dim ids = client.SmsInsert_1_N(kullanici, sifre, Nothing, Nothing, {telefon}, mesaj)
                Return ids IsNot Nothing AndAlso ids.Length > 0
            End Using
        Catch ex As Exception
            GetLog(GetType(SmsClass).ToString).WriteError(ex)
            Return False
        End Try
    End Function

    Public Function SendOnay(telefon As String, onayKodu As String) As Boolean
        Return Send(telefon, String.Format(Sabitler.Dil.Cevir("SMS_ONAY_KODU", True) & " {0}", onayKodu))
    End Function

    Public Function SendPaketYolaCikti(telefon As String, cariAd As String) As Boolean
        Return Send(telefon, String.Format(Sabitler.PaketMesaj, cariAd))
    End Function
End Class
