Public Class MyDovizLabel
    Inherits System.Windows.Forms.Label

    ''' <summary>
    ''' Starts at 1, but Text stays empty until EditValue is assigned.
    ''' </summary>
    Private _editValue As Decimal = 1D

    Public Sub New()
    End Sub

    Public Property EditValue As Decimal
        Get
            Return _editValue
        End Get
        Set(value As Decimal)
            _editValue = value
            ' Zero is stored as 1, so EditValue never reads back as zero and the label shows
            ' Sabitler.Yuvarla(1).
            If _editValue = 0 Then _editValue = 1D
            Text = Sabitler.Yuvarla(_editValue).ToString
        End Set
    End Property

End Class
