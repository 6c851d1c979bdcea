''' <summary>
''' Holds the occupied tables together with totals for guest count, amount, the selected tab page
''' and reserved tables. DoluMasa carries one table's waiter, account, note and timing data. Its
''' computed properties turn the opening time and the last-activity time into elapsed minutes and a
''' display string. Disposing the container empties and releases the list and the reservation table,
''' then resets the totals to zero.
''' </summary>
Public Class DoluMasalar
    Implements IDisposable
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
    ''' With disposing set to False, nothing is cleared and only the flag changes. Calls after the
    ''' first one find the flag already set and do nothing.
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
        End If

        _disposed = True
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
    Public AcilisTarihi As DateTime
    Public SonIslemTarihi As DateTime
    Public AidatCari As String
    ''' <summary>
    ''' This is recalculated from the current clock on each read, so the value keeps growing while
    ''' the table stays open.
    ''' </summary>
    Public ReadOnly Property IlkAcilis As Long
        Get
            Return DateDiff(DateInterval.Minute, AcilisTarihi, Date.Now)
        End Get
    End Property
    Public ReadOnly Property SonGiris As Long
        Get
            Return DateDiff(DateInterval.Minute, SonIslemTarihi, Date.Now)
        End Get
    End Property

    ''' <summary>
    ''' For example, a table opened 45 minutes ago with its last action 10 minutes ago gives 45 - 10
    ''' = 35. That is 3 or more, so both times are shown, separated by "/". If the two differ by
    ''' less than 3 minutes, only the opening time is shown.
    ''' </summary>
    Public ReadOnly Property Saat As String
        Get
            If IlkAcilis - SonGiris >= 3 Then
                Return SaatToDakika(IlkAcilis).Trim & "/" & SaatToDakika(SonGiris).Trim
            Else
                Return SaatToDakika(IlkAcilis).Trim
            End If
        End Get
    End Property
    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' No resources are held here, so disposing only marks the object as disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
