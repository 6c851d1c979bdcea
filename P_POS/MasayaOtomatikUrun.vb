Imports Extensions
Imports Newtonsoft.Json
Imports System.Configuration

Public Class MasayaOtomatikUrun

    ''' <summary>
    ''' Stays Nothing when the setting is missing, empty or not valid JSON, and then Has and
    ''' OtomatikUrunBarkoduMu always return False.
    ''' </summary>
    Private ReadOnly _info As Info

    Private Shared _instance As MasayaOtomatikUrun
    Private Shared ReadOnly [Lock] As New Object

    Public Function Has(bolum As String) As Boolean

        If IsNothing(_info) Then
            Return False
        End If

        ' An empty or missing section list means every section uses the automatic products;
        ' otherwise the section must match an entry exactly.
        If _info.Bolumler.ExNotEmptyList Then
            If Not _info.Bolumler.Contains(bolum) Then Return False
        End If


        Return _info.Barkodlar.ExNotEmptyList

    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return _info.Barkodlar.Count
        End Get
    End Property

    ''' <summary>
    ''' Compares as sets after trimming, so order and duplicates do not matter: a table with "A", "A
    ''' " matches a configured "A".
    ''' </summary>
    Public Function OtomatikUrunBarkoduMu(barcodes As List(Of String)) As Boolean

        If IsNothing(_info) Then Return False
        If barcodes.ExEmptyList Then Return False
        If _info.Barkodlar.ExEmptyList Then Return False

        ' _info tarafini normalize et (trim + StringComparer.Ordinal set kullan)
        Dim infoSet = New HashSet(Of String)(StringComparer.Ordinal)
        For Each b As String In _info.Barkodlar
            If b.ExNotEmpty Then infoSet.Add(b.Trim())
        Next

        ' barcodes listesini normalize et
        Dim barcodesSet = New HashSet(Of String)(StringComparer.Ordinal)
        For Each b As String In barcodes
            ' Null or blank table barcodes become an empty string, which the configured set never
            ' holds, so such an entry makes the result False.
            barcodesSet.Add(If(IsNothing(b), String.Empty, b.Trim()))
        Next

        ' tam küme eşitliği
        Return infoSet.SetEquals(barcodesSet)

    End Function

    Public Function GetBarkod() As List(Of String)
        ' Returns the configured list itself, so changes made by callers affect later checks.
        Return _info.Barkodlar
    End Function

    Public Shared ReadOnly Property GetInstance As MasayaOtomatikUrun
        Get
            ' Every access takes the lock, so only one instance is ever created.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New MasayaOtomatikUrun
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()
        Try

            ' A missing key gives Nothing here, and the exception is caught, leaving _info unset.
            Dim s As String = ConfigurationManager.AppSettings("masaya_otomatik_urun").ToString()
            If s.ExNotEmpty Then
                _info = JsonConvert.DeserializeObject(Of Info)(s)
            End If
        Catch ex As Exception
            _info = Nothing
        End Try
    End Sub


    Public Class Info
        Public Bolumler As List(Of String)
        Public Barkodlar As List(Of String)
    End Class

End Class
