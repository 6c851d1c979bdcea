''' <summary>
''' Looks disabled by placing a white label with an image in front of the panel, inside the parent's
''' controls.
''' </summary>
Public Class MyFakePanel
    Inherits Panel
    Private fakeLabel As Label

    Public Sub New()
        MyBase.New
        _mEnabled = True
    End Sub

    Private _mEnabled As Boolean

    ''' <summary>
    ''' Needs Parent to be set. False creates the overlay once, using the panel's size and location
    ''' at that moment, and moves it to the front at index 0; True moves it to the back.
    ''' </summary>
    Public Property MEnabled As Boolean
        Get
            Return _mEnabled
        End Get
        Set(value As Boolean)
            If value Then
                If Not IsNothing(fakeLabel) Then Parent.Controls.SetChildIndex(fakeLabel, 99)
            Else
                If IsNothing(fakeLabel) Then
                    fakeLabel = New Label() With {.AutoSize = False,
                        .Size = Me.Size,
                        .Location = Me.Location,
                        .BackColor = Color.White,
                        .Image = My.Resources._48b
                    }
                    Me.BackColor = Color.Transparent
                    Parent.Controls.Add(fakeLabel)
                    AddHandler fakeLabel.Click, AddressOf Label_Click
                End If
                Parent.Controls.SetChildIndex(fakeLabel, 0)

            End If

            _mEnabled = value
        End Set
    End Property

    Private Sub Label_Click(sender As Object, e As EventArgs)
        ' Clicking the overlay sends it to the back but does not change MEnabled.
        Parent.Controls.SetChildIndex(fakeLabel, 99)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The overlay belongs to the parent's controls rather than this panel, so the panel
        ' disposes it itself.
        If disposing AndAlso ((fakeLabel IsNot Nothing)) Then
            fakeLabel.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
