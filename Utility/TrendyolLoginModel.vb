Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' One Trendyol account as Trendyol.json lists it (the file ManageTrendyol reads).
''' </summary>
Public Class TrendyolLoginInfo
    Public Property ApiKey As String
    Public Property ApiSecret As String
    ''' <summary>Base address of the Trendyol API.</summary>
    Public Property Path As String
    ''' <summary>Supplier id, appended to Path.</summary>
    Public Property Id As String
    Public Property RestoranId As Integer
End Class

''' <summary>
''' A reason for cancelling a Trendyol package (Utility's copy of P_POS's TrendYolIptalSebebi).
''' </summary>
Public Class TrendYolIptalSebebi
    Public Id As Integer
    Public Aciklama As String
    Public RestoranKaynakli As Boolean
    ''' <summary>
    ''' The flag defaults to False, so a reason added without it counts as not restaurant-caused.
    ''' </summary>
    Public Sub New(id As Integer, aciklama As String, Optional restoranKaynali As Boolean = False)
        Me.Id = id
        Me.Aciklama = aciklama
        Me.RestoranKaynakli = restoranKaynali
    End Sub
End Class

Namespace Trendyol

    ''' <summary>
    ''' The Trendyol account: the first entry of Trendyol.json in the working folder, read once. A
    ''' missing or unreadable file leaves LoginInfo Nothing and Tanimli False.
    ''' </summary>
    Public Class TrendyolLoginModel
        Public LoginInfo As TrendyolLoginInfo
        Public Tanimli As Boolean = True

        ''' <summary>The account given, e.g. one integration's own settings.</summary>
        Public Sub New(loginInfo As TrendyolLoginInfo)
            Me.LoginInfo = loginInfo
            Tanimli = Not IsNothing(loginInfo)
        End Sub

        Private Sub New()
            Try
                LoginInfo = JsonConvert.DeserializeObject(Of List(Of TrendyolLoginInfo))(File.ReadAllText("Trendyol.json")).FirstOrDefault()
                Tanimli = Not IsNothing(LoginInfo)
            Catch ex As Exception
                LoginInfo = Nothing
                Tanimli = False
            End Try
        End Sub

        Private Shared ReadOnly Lazy As New Lazy(Of TrendyolLoginModel)(Function() New TrendyolLoginModel())
        Public Shared ReadOnly Property GetInstance As TrendyolLoginModel
            Get
                Return Lazy.Value
            End Get
        End Property
    End Class

    ''' <summary>Body of the restaurant status call: OPEN or CLOSED.</summary>
    Public Class Status
        Public Property status As String
    End Class

    Public Class PackageStatusKabul
        Public Property packageId As String
        Public Property preparationTime As Integer
    End Class

    Public Class PackageStatusHazirlandi
        Public Property packageId As String
    End Class

    Public Class PackageStatusIptal
        Public Property packageId As String
        Public Property reasonId As Integer
        Public Property itemIdList As List(Of String)
    End Class

    ''' <summary>The restaurant's product list.</summary>
    Public Class TrendYolProduct
        Public Property products As List(Of TrendYolProductItem)
    End Class

    Public Class TrendYolProductItem
        Public Property id As String
        Public Property name As String
        Public Property description As String
        Public Property sellingPrice As Decimal
    End Class

End Namespace
