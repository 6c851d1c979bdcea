''' <summary>
''' A label that shows a decimal through Sabitler.Yuvarla. The value starts at one, and assigning
''' zero stores and shows one instead.
''' </summary>
Public Class MyDovizLabel : Inherits Label

    Private _editValue As Decimal = Decimal.One

    Public Property EditValue As Decimal
        Get
            Return _editValue
        End Get
        Set(ByVal value As Decimal)
            _editValue = value
            If Me._editValue = 0 Then
                Me._editValue = Decimal.One
            End If
            Me.Text = Sabitler.Yuvarla(Me._editValue).ToString
        End Set
    End Property

End Class
