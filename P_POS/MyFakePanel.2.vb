' Makes a panel look disabled by stacking a white label with an image over it in the parent's
' z-order. Setting MEnabled to False creates that label once and brings it to the front. Setting
' it to True, or clicking the label, sends the label to the back.
Imports System.Windows.Forms

Public Class MyFakePanel : Inherits Panel
    Private fakeLabel As Label

    Private _mEnabled As Boolean = True
    Public Property MEnabled As Boolean
        Get
            Return _mEnabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                If Not IsNothing(Me.fakeLabel) Then
                    ' An index past the end moves the label to the back of the parent's z-order.
                    Parent.Controls.SetChildIndex(Me.fakeLabel, 99)
                End If
            Else

                If IsNothing(Me.fakeLabel) Then
                    ' Size and Location are copied only at creation, and Parent must already be
                    ' set.
                    Me.fakeLabel = New Label With {.AutoSize = False, .Size = Size, .Location = Location, .BackColor = Color.White, .Image = My.Resources._48b}
                    Me.BackColor = Color.Transparent
                    Parent.Controls.Add(Me.fakeLabel)
                    AddHandler fakeLabel.Click, AddressOf Label_Click
                End If
                Parent.Controls.SetChildIndex(Me.fakeLabel, 0)

            End If
            Me._mEnabled = value
        End Set
    End Property

    Private Sub Label_Click(ByVal sender As Object, ByVal e As EventArgs)
        Parent.Controls.SetChildIndex(Me.fakeLabel, 99)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.fakeLabel IsNot Nothing Then
            Me.fakeLabel.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
