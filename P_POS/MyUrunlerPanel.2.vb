''' <summary>
''' Flow panel whose child controls are the product rows of type Satir. The loops cast every child
''' to Satir, so any other kind of child cannot be used with these members. It answers questions
''' over the rows about selection, printed state, collected state, quantity and the total amount. It
''' also keeps a selected-row count, clamped to the number of rows, and raises UrunSayisiDegisti
''' each time that count is assigned. The count is stored apart from the rows' own Secilimi flags
''' and is never recomputed from them here.
''' </summary>
Public Class MyUrunlerPanel
    Inherits FlowLayoutPanel
    Public Event UrunSayisiDegisti(sender As Object)
    Private _seciliUrunSayisi As Integer = 0
    Public Property SeciliUrunSayisi As Integer
        Get
            Return _seciliUrunSayisi
        End Get
        Set(value As Integer)
            ' Clamps the count to the range 0 to the number of rows. With 5 rows, assigning 8
            ' stores 5 and assigning -2 stores 0. The event is raised even when the stored value
            ' does not change.
            If value >= 0 Then
                If value <= Me.Controls.Count Then
                    _seciliUrunSayisi = value
                Else
                    _seciliUrunSayisi = Me.Controls.Count
                End If
            Else
                _seciliUrunSayisi = 0
            End If
            RaiseEvent UrunSayisiDegisti(Me)
        End Set
    End Property
    Public Function SonUrunYazdirilmisMi() As Boolean
        If Me.Controls.Count > 0 Then
            ' Only the last child's Yazildi flag is checked. Earlier rows are not consulted.
            Return TryCast(Me.Controls(Me.Controls.Count - 1), Satir).Yazildi
        Else
            Return False
        End If
    End Function
    Public Function Miktari_1_OlanVarMi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sttr As Satir In Me.Controls
                ' True as soon as one row is both selected and has quantity 1. Unselected rows
                ' with quantity 1 do not count.
                If sttr.Secilimi AndAlso sttr.Miktar = 1 Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function
    Public Function IlkTahsilEdilmisUrunSira() As Integer
        ' The guard depends on TahsilEdilmisUrunVarmi, which looks only at the last two rows. With
        ' 4 rows where only row 0 is collected, the guard fails and 4 is returned, not 0.
        If Me.Controls.Count > 0 AndAlso TahsilEdilmisUrunVarmi() Then
            For Each sttr As Satir In Me.Controls
                If sttr.TahsilEdildi Then
                    ' Returns the panel position of the first collected row. The number of rows
                    ' stands for "none found".
                    Return Me.Controls.GetChildIndex(sttr)
                End If
            Next
            Return Me.Controls.Count
        Else
            Return Me.Controls.Count
        End If
    End Function
    ''' <summary>
    ''' Looks at no more than the last two rows. With rows [no, yes, no, no] it returns False, while
    ''' with [no, no, yes, no] it returns True because the second-to-last row is collected.
    ''' </summary>
    Public Function TahsilEdilmisUrunVarmi() As Boolean
        Dim result As Boolean
        If Me.Controls.Count = 0 Then
            result = False
        ElseIf Me.Controls.Count = 1 Then
            result = TryCast(Me.Controls(Me.Controls.Count - 1), Satir).TahsilEdildi
        ElseIf TryCast(Me.Controls(Me.Controls.Count - 1), Satir).TahsilEdildi Then
            result = True
        Else
            result = TryCast(Me.Controls(Me.Controls.Count - 2), Satir).TahsilEdildi
        End If
        Return result
    End Function
    Public Function MutfagaYazilmisMi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sttr As Satir In Me.Controls
                If sttr.Secilimi AndAlso sttr.Yazildi Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function
    Public Function FisteMutfagaYazdirilmisUrunVarmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sttr As Satir In Me.Controls
                ' Unlike MutfagaYazilmisMi, this ignores selection and is True for any printed
                ' row.
                If sttr.Yazildi Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sums Tutar over the selected rows. The result is 0 with no rows or no selection.
    ''' </summary>
    Public Function SecilenlerToplami() As Decimal
        SecilenlerToplami = 0
        For Each sttr As Satir In Me.Controls
            If sttr.Secilimi Then
                SecilenlerToplami += sttr.Tutar
            End If
        Next
    End Function
    Public Function SecilenVarmi() As Boolean
        For Each sttr As Satir In Me.Controls
            If sttr.Secilimi Then
                Return True
            End If
        Next
        ' Resets the count through its field, which skips the clamp and raises no
        ' UrunSayisiDegisti event.
        _seciliUrunSayisi = 0
        Return False
    End Function
    Public Sub SecimiKaldir()
        ' Rows are cleared only when the stored count is above 0. Rows flagged as selected while
        ' the count is 0 stay selected.
        If Me.SeciliUrunSayisi > 0 Then
            For Each sttr As Satir In Me.Controls
                If sttr.Secilimi Then
                    sttr.Secilimi = False
                End If
            Next
            ' Assigning through the property raises UrunSayisiDegisti once, after all rows are
            ' cleared.
            Me.SeciliUrunSayisi = 0
        End If
    End Sub
    Public Sub UrunlerNormal()
        For Each sttr As Satir In Me.Controls
            sttr.Normal()
        Next
    End Sub
    Public Sub New()
        MyBase.New()
        ' The panel itself is left out of Tab navigation, while its child rows keep their own tab
        ' settings.
        Me.TabStop = False
    End Sub
End Class
