''' <summary>
''' Label that shows a decimal amount and resizes its font to fit. Every text change calls
''' SizeLabelFont. The text "0.00" restores the shared 40pt default, and other text that is neither
''' empty nor "0" is refitted only when its length differs from the previous text. Fitting tries
''' sizes from 60 down to 12 in steps of 2 and keeps the first that fits both width and height.
''' Otherwise it falls back to a shared 12pt font.
''' </summary>
Public Class MyNumericLabelControl
    Inherits DevExpress.XtraEditors.LabelControl

    Private Shared defaultMinFont As Font
    Private Shared defaultFont As Font
    Private oldTextLength As Integer = 0
    Private measuredFont As Font

    Public Sub New()
        If defaultFont Is Nothing Then defaultFont = New Font("Segoe UI Semibold", 40, FontStyle.Bold)
    End Sub

    Public Property NumericValue As Decimal
        Get
            Return Conv.CDec_(Text, 0D)
        End Get
        Set(value As Decimal)
            Text = Yuvarla(value).ToString()
        End Set
    End Property

    Public Sub SetZero()
        Text = "0.00"
    End Sub

    Public ReadOnly Property NotEmpty As Boolean
        Get
            ' Negative amounts count as empty too.
            Return NumericValue > 0
        End Get
    End Property

    Private Sub MyNumericLabelControl_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        SizeLabelFont()
        ' Stored after sizing because SizeLabelFont compares against the previous length; for
        ' example, going from 9.99 to 8.50 keeps the current font.
        oldTextLength = Text.Length
    End Sub

    Private Sub SizeLabelFont()
        If Text = "0.00" Then Font = defaultFont : Return
        If Not (Text = "0" OrElse Text = "") AndAlso oldTextLength <> Text.Length Then
            SizeLabelFontNoOldValueCheck()
        End If

    End Sub

    Public Sub SizeLabelFontNoOldValueCheck()
        If Text.Length > 0 Then
            Using g As Graphics = CreateGraphics()
                For I = 60 To 12 Step -2
                    Using newFont As New Font("Segoe UI Semibold", I, FontStyle.Bold)
                        Dim size As SizeF = g.MeasureString(Text, newFont)
                        If size.Width <= Width AndAlso size.Height <= Height Then
                            Dim fittedFont As New Font("Segoe UI Semibold", I, FontStyle.Bold)
                            Font = fittedFont
                            ' The previous fitted font is disposed only after the new one is
                            ' assigned, so the control never holds a disposed font.
                            If measuredFont IsNot Nothing Then measuredFont.Dispose()
                            measuredFont = fittedFont
                            Exit Sub
                        End If
                    End Using
                Next
            End Using
            If defaultMinFont Is Nothing Then defaultMinFont = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
            Font = defaultMinFont

        End If

    End Sub
End Class
