' Picks a mobile number for a customer account from its CARI_ADRES row. ISNULL turns missing
' values into empty strings, and the first value that ExIsTelefonMobil accepts wins, checked in
' the order TELEFON_SMS, TELEFON_CEP, TELEFON. No row, or no match, returns String.Empty.
Imports Dapper
Imports Extensions

Public Class CariSmsTelefon
    ''' <summary>
    ''' The single instance is created on first GetInstance access; the private constructor blocks
    ''' other instances.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of CariSmsTelefon)(Function() New CariSmsTelefon)
    Public Shared ReadOnly Property GetInstance() As CariSmsTelefon
        Get

            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub
    Public Function GetTelefon(id As Long) As String
        Dim data = DataDapper.GetValue(Of Dto)("SELECT ISNULL(TELEFON,'') AS TELEFON,ISNULL(TELEFON_CEP,'') AS TELEFON_CEP,ISNULL(TELEFON_SMS,'') AS TELEFON_SMS  FROM CARI_ADRES WHERE CARI=" & id, False, 120, "LOCAL")
        If IsNothing(data) Then
            Return String.Empty
        End If
        If data.TELEFON_SMS.ExIsTelefonMobil Then
            Return data.TELEFON_SMS
        End If
        If data.TELEFON_CEP.ExIsTelefonMobil Then
            Return data.TELEFON_CEP
        End If
        If data.TELEFON.ExIsTelefonMobil Then
            Return data.TELEFON
        End If
        Return String.Empty
    End Function
    Public Class Dto
        Public TELEFON As String
        Public TELEFON_CEP As String
        Public TELEFON_SMS As String
    End Class
End Class
