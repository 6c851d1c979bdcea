Imports System.Configuration

''' <summary>
''' General values the integrator clients share. MultiCompany is the MultiCompany setting (1 when
''' it is not set), which TurkKep sends as the e-archive send method.
''' </summary>
Public Class GnrFunc
    Private Shared ReadOnly Lazy As New Lazy(Of GnrFunc)(Function() New GnrFunc())

    Public Shared ReadOnly Property GetInstance As GnrFunc
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        Dim deger As Long
        If Long.TryParse(ConfigurationManager.AppSettings("MultiCompany"), deger) Then MultiCompany = deger
    End Sub

    Public ReadOnly Property MultiCompany As Long = 1
End Class
