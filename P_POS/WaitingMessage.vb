' Wraps the DevExpress SplashScreenManager to show, update and close a single bekleyici wait form.
' Each opener first closes any form already shown, and the setters open the form when none is
' shown, so callers need no fixed call order. Every method except Close ends with
' Application.DoEvents, so the form paints before the caller's blocking work continues.
Imports DevExpress.XtraSplashScreen
Module WaitingMessage
    ''' <summary>
    ''' A call with no argument resolves to the parameterless overload below, so this one runs when
    ''' a message is passed; blank text leaves the description unset.
    ''' </summary>
    Public Sub BekleyiciMessageOpen(Optional ByVal yeniKucukMesaj As String = "")
        If Not SplashScreenManager.Default Is Nothing Then SplashScreenManager.CloseForm()
        SplashScreenManager.ShowForm(GetType(bekleyici))
        If Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then BekleyiciMessageSetDescription(yeniKucukMesaj)
        Application.DoEvents()
    End Sub
    Public Sub BekleyiciMessageOpen()
        If Not SplashScreenManager.Default Is Nothing Then SplashScreenManager.CloseForm()
        ' This overload shows the form with AnaFrm as its parent.
        SplashScreenManager.ShowForm(AnaFrm, GetType(bekleyici), True, True, False)
        Application.DoEvents()
    End Sub
    Public Sub BekleyiciMessageClose()
        If Not SplashScreenManager.Default Is Nothing Then SplashScreenManager.CloseForm()
    End Sub
    Public Sub BekleyiciMessageSetDescription(ByVal yeniKucukMesaj As String)
        If Not SplashScreenManager.Default Is Nothing And Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then
            SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
        ElseIf SplashScreenManager.Default Is Nothing Then
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If Not SplashScreenManager.Default Is Nothing And Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then
                SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
            End If
        End If
        Application.DoEvents()
    End Sub
    Public Sub BekleyiciMessageSetCaption(ByVal yeniBuyukMesaj As String)
        If Not SplashScreenManager.Default Is Nothing Then
            SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
        Else
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If Not SplashScreenManager.Default Is Nothing Then SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
        End If
        Application.DoEvents()
    End Sub
End Module
