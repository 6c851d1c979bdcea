Imports DevExpress.XtraBars.Alerter

''' <summary>
''' The alert that Mesajci.ShowMessage raises (no file of the repository defined it): one pop-up at the
''' top right, at most three at a time, HTML text allowed, caption coloured by the kind of message.
''' </summary>
Public Class CustomAlertControl
    Inherits AlertControl

    Public Sub New(autoFormDelay As Integer)
        Me.AutoFormDelay = autoFormDelay
        AppearanceCaption.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold, GraphicsUnit.Point, CType(162, Byte))
        AppearanceCaption.Options.UseFont = True
        AppearanceText.Font = New Font("Segoe UI Semibold", 12, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
        AppearanceText.Options.UseFont = True
        AppearanceCaption.ForeColor = Color.Black
        FormLocation = AlertFormLocation.TopRight
        FormMaxCount = 3
        FormShowingEffect = AlertFormShowingEffect.SlideHorizontal
        AllowHtmlText = True
        ShowPinButton = False
        AutoHeight = True
    End Sub

    ''' <summary>Red caption: an error or a warning.</summary>
    Public Sub Danger()
        AppearanceCaption.ForeColor = Color.Red
    End Sub

    ''' <summary>Dark green caption: the operation went through.</summary>
    Public Sub Succes()
        AppearanceCaption.ForeColor = Color.DarkGreen
    End Sub

    Public Sub Show_(baslik As String, metin As String)
        Show(Nothing, New AlertInfo(baslik, metin))
    End Sub
End Class
