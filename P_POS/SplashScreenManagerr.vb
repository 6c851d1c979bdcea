' Shows, updates and closes the bekleyici wait form through SplashScreenManager's default
' instance. Every open closes any form already showing, so only one is active at a time. The
' caption and description setters open the form themselves when none is showing.
Imports DevExpress.XtraSplashScreen
Module SplashScreenManagerr
    ''' <summary>
    ''' A call with no argument binds to the parameterless overload below, so this version runs only
    ''' when a message is passed.
    ''' </summary>
    Public Sub OpenSplashScreen(Optional ByVal yeniKucukMesaj As String = "")
        If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm()
        SplashScreenManager.ShowForm(GetType(bekleyici))
        If yeniKucukMesaj.Trim <> "" Then SetDescriptionSplashScreen(yeniKucukMesaj)
    End Sub

    Public Sub OpenSplashScreen()
        If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm()
        ' Unlike the overload above, this one shows the form with AnaFrm as its parent.
        SplashScreenManager.ShowForm(AnaFrm, GetType(bekleyici), True, True, False)
    End Sub

    Public Sub CloseSplashScreen()
        If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm()
    End Sub

    Public Sub SetDescriptionSplashScreen(ByVal yeniKucukMesaj As String)
        ' An empty message while the form is open changes nothing.
        If SplashScreenManager.Default IsNot Nothing And yeniKucukMesaj <> "" Then
            SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
        ElseIf SplashScreenManager.Default Is Nothing Then
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If SplashScreenManager.Default IsNot Nothing And yeniKucukMesaj <> "" Then
                SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
            End If
        End If
    End Sub

    Public Sub SetCaptionSplashScreen(ByVal yeniBuyukMesaj As String)
        If SplashScreenManager.Default IsNot Nothing Then
            SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
        Else
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If SplashScreenManager.Default IsNot Nothing Then
                SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
            End If
        End If
    End Sub

End Module
