Imports System.Media
Imports System.Windows.Forms
Imports Extensions

''' <summary>
''' Single shared sound player. SesVer resolves a wav file in the sesler folder next to the
''' executable and plays it, falling back to a system beep. Each resolved path gets one cached
''' SoundPlayer.
''' </summary>
Public Class SesVerEnt
    Private sounders As Dictionary(Of String, SoundPlayer)

    Private Sub New()
        sounders = New Dictionary(Of String, SoundPlayer)()
    End Sub

    ''' <summary>
    ''' Lazy creates the instance on the first GetInstance call and, in its default mode, only once
    ''' across threads.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of SesVerEnt) = New Lazy(Of SesVerEnt)(Function() (New SesVerEnt()))

    Public Shared ReadOnly Property GetInstance() As SesVerEnt
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Firms not listed play nothing. YEMEK_SEPETI, YEMEK, PAZAR and MIGROS_YEMEK all share ys.wav.
    ''' </summary>
    Public Sub SesVerEntegrasyon(ByVal firma As Entegrasyon.EntFirma)
        Select Case firma
            Case Entegrasyon.EntFirma.TRENDYOL
                SesVer("tredyol.wav")
            Case Entegrasyon.EntFirma.YEMEK_SEPETI, Entegrasyon.EntFirma.YEMEK
                SesVer("ys.wav")
            Case Entegrasyon.EntFirma.GETIR
                SesVer("getir.wav")
            Case Entegrasyon.EntFirma.PAZAR
                SesVer("ys.wav")
            Case Entegrasyon.EntFirma.MIGROS_YEMEK
                SesVer("ys.wav")
        End Select
    End Sub

    ''' <summary>
    ''' An empty name resolves to Not.wav, and a named file that is missing falls back to ding.wav.
    ''' An empty result means no file was found.
    ''' </summary>
    Private Function _getFilePath(dosya As String) As String
        If dosya.ExEmpty Then
            If IO.File.Exists(Application.StartupPath & "\sesler\Not.wav") Then
                Return Application.StartupPath & "\sesler\Not.wav"
            Else
                Return String.Empty
            End If
        Else
            If IO.File.Exists(Application.StartupPath & "\sesler\" & dosya) Then
                Return Application.StartupPath & "\sesler\" & dosya
            ElseIf IO.File.Exists(Application.StartupPath & "\sesler\ding.wav") Then
                Return Application.StartupPath & "\sesler\ding.wav"
            Else
                Return String.Empty
            End If
        End If
    End Function

    Public Sub SesverBarkodOkundu()
        ' With sounds disabled, the barcode sound is skipped silently, unlike SesVer, which beeps.
        If Not SesVerebilirmi Then Exit Sub
        Dim dosya = _barkodVaw()
        If Not IO.File.Exists(dosya) Then
            Exit Sub
        End If
        Dim player As SoundPlayer
        If Not sounders.ContainsKey(dosya) Then
            player = New SoundPlayer(dosya)
            sounders.Add(dosya, player)
        Else
            player = sounders(dosya)
        End If
        If IsNothing(player) Then Exit Sub
        ' Playback starts on a pool task that is not awaited, so the caller never waits for the
        ' sound.
        Dim t = Task.Run(Sub()
                             player.Play()
                         End Sub)
    End Sub

    Private Function _barkodVaw() As String
        Return Application.StartupPath & "\sesler\barkod.wav"
    End Function

    Public Sub SesVer(Optional ByVal dosya As String = "")
        ' Beeps instead when sound is disabled or when no file resolves.
        If Not SesVerebilirmi Then
            Beep()
            Exit Sub
        End If
        Dim dosyaAdi = _getFilePath(dosya)
        If dosyaAdi.ExNotEmpty Then
            Dim player As SoundPlayer
            If Not sounders.ContainsKey(dosyaAdi) Then
                player = New SoundPlayer(dosyaAdi)
                sounders.Add(dosyaAdi, player)
            Else
                player = sounders(dosyaAdi)
            End If
            If IsNothing(player) Then Exit Sub
            Dim t = Task.Run(Sub()
                                 player.Play()
                             End Sub)
        Else
            Beep()
        End If
    End Sub

    Public Sub SesVerDing()
        SesVer("ding.wav")
    End Sub

    Public Sub Bep_()
        Beep()
    End Sub
End Class
