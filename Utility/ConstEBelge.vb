Imports System.IO

''' <summary>
''' Fixed names and folders of the e-documents (e-fatura, e-arşiv, e-irsaliye, e-müstahsil). The
''' folders live under Klasor and are created when first asked for.
''' </summary>
Public Class ConstEBelge

    Private Shared ReadOnly Lazy As New Lazy(Of ConstEBelge)(Function() New ConstEBelge())
    Public Shared ReadOnly Property GetInstance As ConstEBelge
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Public ReadOnly EfaturaStringi As String = "EFATURA"
    Public ReadOnly EarsivStringi As String = "EARSIV"

    ''' <summary>Base folder of the e-document files; the program folder's EBelge unless set.</summary>
    Public Property Klasor As String = Util.GetPath("EBelge")

    Private Function AltKlasor(ByVal ad As String) As String
        Dim yol = Path.Combine(Klasor, ad)
        Directory.CreateDirectory(yol)
        Return yol
    End Function

    Public ReadOnly Property KlasorFatura As String
        Get
            Return AltKlasor("Fatura")
        End Get
    End Property

    Public ReadOnly Property KlasorArsiv As String
        Get
            Return AltKlasor("Arsiv")
        End Get
    End Property

    Public ReadOnly Property KlasorIrsaliye As String
        Get
            Return AltKlasor("Irsaliye")
        End Get
    End Property

    Public ReadOnly Property KlasorMustahsil As String
        Get
            Return AltKlasor("Mustahsil")
        End Get
    End Property

End Class
