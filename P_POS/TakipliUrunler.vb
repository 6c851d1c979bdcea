''' <summary>
''' Maps barcode to quantity for stock-tracked products, read once from the local table when the
''' class is first used. Later changes to the table are not seen by this instance.
''' </summary>
Public Class TakipliUrunler
    Private urunler As Dictionary(Of String, Integer)

    Private Shared ReadOnly instance As New TakipliUrunler

    Private Sub New()
        If IsNothing(urunler) Then
            urunler = New Dictionary(Of String, Integer)

            Using sql As New LocalDataLayer()
                Using result As Utility.ResultDataTable = sql.GetDataTable("SELECT FK_BARKOD , MIKTAR FROM POSTA_STOK_TAKIBI_YAPILANLAR")
                    If result.NotNothing Then
                        For Each r As DataRow In result.Value.Rows
                            ' MIKTAR values that Sabitler.CInt_ cannot convert become 0. A barcode
                            ' that appears twice makes Dictionary.Add throw, which aborts the
                            ' shared initialization.
                            urunler.Add(r("FK_BARKOD").ToString(), Sabitler.CInt_(r("MIKTAR"), 0))

                        Next
                    End If
                End Using
            End Using

        End If
    End Sub

    Public Function IsFind(barkod As String) As Boolean
        If urunler.Count = 0 Then Return False

        Return urunler.ContainsKey(barkod)
    End Function

    ''' <summary>
    ''' Returns 0 both for an untracked barcode and for a tracked one stored with quantity 0; use
    ''' IsFind to tell them apart.
    ''' </summary>
    Public Function GetMiktar(barkod As String) As Integer
        If IsFind(barkod) Then
            Return urunler(barkod)
        End If

        Return 0
    End Function

    Public Shared Function GetInstance() As TakipliUrunler
        Return instance
    End Function
End Class
