''' <summary>
''' Groups an order with its integration and the timer that drives it.
''' </summary>
Public Class CallerEntInfo
    Public Sub New(order As EntSiparis, entagrasyon As Entegrasyon.IEntegrasyon, timer As System.Windows.Forms.Timer)
        Me.Order = order
        Me.Entegrasyon = entagrasyon
        Me.Timer = timer
    End Sub

    Public Order As EntSiparis
    Public Entegrasyon As Entegrasyon.IEntegrasyon
    Public Timer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Sets the timer's lasting interval to 31 seconds, so it applies to every later tick, not just
    ''' the next.
    ''' </summary>
    Public Sub Ertele()
        Timer.Interval = 31000
    End Sub
End Class
