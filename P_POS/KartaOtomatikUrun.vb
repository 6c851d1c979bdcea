' Maps card numbers to barcodes of automatically added products and to an open-account closing
' flag, using prefix rules read once as JSON from the karta_otomatik_urun setting. The single
' instance is built under a lock. Each card number's answer is cached in its own dictionary after
' the first lookup, and nothing is cached while no rules are loaded.
Imports System.Collections.Generic
Imports System.Configuration.ConfigurationManager
Imports System.Threading
Imports Extensions
Imports Newtonsoft.Json

Public Class KartaOtomatikUrun
    Public ReadOnly Property Durum As Boolean
        Get
            ' False when the setting is empty or its JSON fails to parse, which turns both lookups
            ' off.
            Return _info.ExNotEmptyList
        End Get
    End Property

    Private ReadOnly kartBarkodlari As New Dictionary(Of String, List(Of String))
    Private ReadOnly hesapKapama As New Dictionary(Of String, Boolean)

    Function GetBarkod(kartNo As String) As List(Of String)
        If Durum = True Then
            If kartBarkodlari.ContainsKey(kartNo) Then
                Return kartBarkodlari(kartNo)
            End If

            ' Rules are checked in list order and the first matching prefix wins; the rule's own
            ' barcode list object is returned and cached, not a copy.
            For Each info As KartaOtomatikUrun.Info In _info
                For Each item In info.KartBaslangic
                    If kartNo.StartsWith(item) Then
                        kartBarkodlari.Add(kartNo, info.Barkodlar)
                        Return info.Barkodlar
                    End If
                Next
            Next
            ' An unmatched card caches an empty list, yet this call still returns a separate fresh
            ' empty list.
            kartBarkodlari.Add(kartNo, New List(Of String))
        End If

        Return New List(Of String)
    End Function
    Function HasKapama(kartNo As String) As Boolean
        If Durum = True Then
            If hesapKapama.ContainsKey(kartNo) Then
                Return hesapKapama(kartNo)
            End If

            For Each info As KartaOtomatikUrun.Info In _info
                For Each item In info.KartBaslangic
                    If kartNo.StartsWith(item) Then
                        ' Cached separately from the barcodes, so the same prefix scan runs once
                        ' for each of the two lookups per card.
                        hesapKapama.Add(kartNo, info.AcikHesapKapat)
                        Return info.AcikHesapKapat
                    End If
                Next
            Next
            hesapKapama.Add(kartNo, False)
        End If
        Return False
    End Function
    Private Shared _instance As KartaOtomatikUrun
    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance() As KartaOtomatikUrun
        Get
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New KartaOtomatikUrun()
            End SyncLock
            Return _instance
        End Get
    End Property

    Private ReadOnly _info As List(Of Info)
    Private Sub New()
        Try
            Dim jsonS As String = AppSettings("karta_otomatik_urun").ToString()
            If jsonS.ExNotEmpty = True Then
                _info = JsonConvert.DeserializeObject(Of List(Of Info))(jsonS)
            End If
        Catch ex As Exception
            _info = Nothing
        End Try
    End Sub

    Public Class Info
        Public KartBaslangic As List(Of String)
        Public Barkodlar As List(Of String)
        Public AcikHesapKapat As Boolean
    End Class
End Class
