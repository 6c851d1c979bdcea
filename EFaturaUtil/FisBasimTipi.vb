''' <summary>
''' Print types of a receipt (FIS.FIS_BASIM_TIPI, as GET_FIS_BASIM_TIPI returns them). Integer
''' constants, so they mix with the Integer values the callers read: 3 is the e-invoice, 4 to 6
''' the e-archive kinds (the callers also test them as 4, 5, 6).
''' </summary>
Public NotInheritable Class FisBasimTipi
    Private Sub New()
    End Sub

    Public Const IRSALIYE As Integer = 2
    Public Const EFATURA As Integer = 3
    Public Const EARSIV_EMAIL As Integer = 4
    Public Const EARSIV_KAGIT As Integer = 5
    Public Const EADISYON As Integer = 6

    ' The e-archive types under the names of the screen that prints them.
    Public Const Kasa As Integer = 4
    Public Const Garson As Integer = 5
    Public Const FastKroki As Integer = 6

    Public Const PerakendeSatis As Integer = 4
    Public Const EArsiv As Integer = 5
    Public Const Adisyon As Integer = 6
End Class
