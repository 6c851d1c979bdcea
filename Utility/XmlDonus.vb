' Builds an e-document's XML from prepared text lines and keeps it in Xml, along with the
' document's identifiers, type, recipient and internet-sale details. DosyaOlustur writes the lines
' to a file in a folder chosen by EBelgeTipi and named after FisId, then reads that file back into
' Xml. When the type has no folder, nothing is written and Xml is reset to Nothing.
' InternetSatisBilgileri groups payment and shipment details for online sales.
Imports System.IO
Imports System.Text

Public Class XmlDonus
    Public Xml As String = Nothing
    Public Uid As String
    Public Tarih As String
    Public FisId As Long

    Public Email As String
    Public DocumentType As String = String.Empty

    Public EBelgeTipi As Enumlar.BelgeTipi
    ''' <summary>
    ''' Created with each instance, so callers can set its fields without allocating it first.
    ''' </summary>
    Public InternetSatis As New InternetSatisBilgileri
    Public AliciVergiNo As String
    Public Prefix As String
    ''' <summary>The document number sent with the document; empty when the integrator numbers it.</summary>
    Public BelgeNo As String

    Private ReadOnly _xml As String = ".xml"

    ''' <summary>
    ''' E_FATURA, E_IHRACAT and E_YOLCU_BERABERINDE share KlasorFatura, while the other types have
    ''' their own folders; for example, FisId 42 as E_ARSIV gives KlasorArsiv\42.xml. Any other type
    ''' returns an empty string, which DosyaOlustur treats as having no file.
    ''' </summary>
    Private Function GetFileFullPath() As String
        Dim returned As String

        If EBelgeTipi = Enumlar.BelgeTipi.E_FATURA Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorFatura, FisId & _xml)

        ElseIf EBelgeTipi = Enumlar.BelgeTipi.E_IHRACAT Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorFatura, FisId & _xml)

        ElseIf EBelgeTipi = Enumlar.BelgeTipi.E_YOLCU_BERABERINDE Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorFatura, FisId & _xml)

        ElseIf EBelgeTipi = Enumlar.BelgeTipi.E_ARSIV Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorArsiv, FisId & _xml)

        ElseIf EBelgeTipi = Enumlar.BelgeTipi.E_IRSALIYE Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorIrsaliye, FisId & _xml)

        ElseIf EBelgeTipi = Enumlar.BelgeTipi.E_MUSTAHSIL Then
            returned = Path.Combine(ConstEBelge.GetInstance.KlasorMustahsil, FisId & _xml)
        Else
            returned = String.Empty
        End If

        Return returned
    End Function

    Friend Sub DosyaOlustur(rowArray As List(Of String))
        Dim result As String = GetFileFullPath()

        If result.NotEmpty Then
            ' Overwrites any earlier file for the same FisId and ends every line with a newline.
            File.WriteAllLines(result, rowArray.Cast(Of String)())

            ' Reading the file back makes Xml hold exactly the text that was saved, including the
            ' line breaks.
            Dim data = File.ReadAllBytes(result)
            Dim str As String = Encoding.UTF8.GetString(data, 0, data.Length)
            Dim byteOrderMarkUTF8 As String = Encoding.UTF8.GetString(Encoding.UTF8.GetPreamble())
            If (str.StartsWith(byteOrderMarkUTF8) And byteOrderMarkUTF8.Length > 1) Then str = str.Remove(0, byteOrderMarkUTF8.Length)

            Xml = str
        Else
            Xml = Nothing
        End If
    End Sub
End Class

Public Class InternetSatisBilgileri
    Public IsInternetSatisi As Boolean = False
    Public WebAddress As String
    Public PaymentMidierName As String
    Public PaymentDate As Date
    Public PaymentType As String
    Public SendDate As Date

    Public KargoSenderTcknVkn As String
    Public KargoSenderName As String
End Class
