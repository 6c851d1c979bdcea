Public Class DoluMasalar
    Implements IDisposable

    ''' <summary>
    ''' Nothing in this class creates this dictionary, so it stays Nothing until a caller assigns
    ''' it.
    ''' </summary>
    Public Liste As Dictionary(Of Long, DoluMasa)
    Public KisiSayisi As Integer = 0
    Public Tutar As Decimal = 0
    Public TabpageIndex As Integer = 0
    Public RezerveMasalar As New Hashtable


    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The _disposed flag makes repeated calls harmless. Only an explicit Dispose (disposing True)
    ''' clears the list and resets the totals, tab index and reserved tables. After that, Liste and
    ''' RezerveMasalar are Nothing and must not be used.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                If Not IsNothing(Liste) Then
                    Liste.Clear()
                    Liste = Nothing
                End If
                KisiSayisi = 0
                Tutar = 0
                TabpageIndex = 0
                RezerveMasalar = Nothing

            End If

            _disposed = True
        End If
    End Sub

End Class

Public Class DoluMasa
    Implements IDisposable
    Public Id As Long
    Public GarsonId As Long
    Public Ad As String
    Public KisiSayisi As Integer
    Public GarsonAd As String
    Public GunNo As String
    Public Tutar As Decimal
    Public AdisyonYazildi As Boolean
    Public CariId As Long
    Public CariAd As String
    Public MasrliUrunSayisi As Integer
    Public Notu As String
    Public MasaKartNo As String
    Public AcilisTarihi As Date
    Public SonIslemTarihi As Date
    Public AidatCari As String
    ''' <summary>
    ''' DateDiff by minute counts minute boundaries crossed, not elapsed seconds divided by 60. A
    ''' table opened at 12:59:50 shows 1 at 13:00:05.
    ''' </summary>
    Public ReadOnly Property IlkAcilis() As Long
        Get
            Return DateAndTime.DateDiff(DateInterval.Minute, AcilisTarihi, Date.Now)
        End Get
    End Property
    Public ReadOnly Property SonGiris() As Long
        Get
            Return DateAndTime.DateDiff(DateInterval.Minute, SonIslemTarihi, Date.Now)
        End Get
    End Property
    ''' <summary>
    ''' When the last action came less than 3 minutes after opening, only the open time is shown.
    ''' Otherwise both are shown as open/last. For example, opened 90 minutes ago with the last
    ''' action 10 minutes ago gives 90 - 10 = 80, so the result is
    ''' SaatToDakika(90)/SaatToDakika(10).
    ''' </summary>
    Public ReadOnly Property Saat() As String
        Get
            If (IlkAcilis - SonGiris < 3) Then
                Return Sabitler.SaatToDakika(IlkAcilis).Trim()
            End If
            Return Sabitler.SaatToDakika(IlkAcilis).Trim() + "/" + Sabitler.SaatToDakika(SonGiris).Trim()
        End Get
    End Property


    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub

End Class
