''' <summary>
''' The title bar of the dialog forms: a label that the forms' Designer files dock at the top and
''' give their font, colours, alignment and often an image. Its Name is the key that
''' Language.Change translates into Text; the forms handle its Click and MouseDown themselves
''' (e.g. dragging the borderless form).
''' </summary>
Partial Public Class MyBaslik

    Public Sub New()
        InitializeComponent()
        Me.DoubleBuffered = True
    End Sub

End Class
