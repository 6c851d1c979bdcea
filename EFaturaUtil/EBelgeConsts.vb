Imports System.IO

''' <summary>
''' Folders of the e-document files: Klasor (the program folder's EBelge unless set) and its
''' Adisyon sub-folder, created when first asked for.
''' </summary>
Public Class EBelgeConsts
    Private Shared ReadOnly Lazy As New Lazy(Of EBelgeConsts)(Function() New EBelgeConsts())

    Public Shared ReadOnly Property GetInstance As EBelgeConsts
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Property Klasor As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EBelge")

    Public ReadOnly Property KlasorAdisyon As String
        Get
            Dim yol = Path.Combine(Klasor, "Adisyon")
            Directory.CreateDirectory(yol)
            Return yol
        End Get
    End Property
End Class
