Imports P_POS
Imports DevExpress.XtraSplashScreen
Namespace Global.QUALALIA
''' <summary>
''' Wraps the DevExpress SplashScreenManager to show, update and close the bekleyici wait form.
''' Every open closes any form already showing, so at most one is up.
''' </summary>
Friend Module WaitingMessage

    ''' <summary>
    ''' A call with no argument binds to the parameterless overload below, so this version runs only
    ''' when a message is passed.
    ''' </summary>
    Public Sub BekleyiciMessageOpen(Optional yeniKucukMesaj As String = "")

        If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm()
        SplashScreenManager.ShowForm(GetType(bekleyici))
        If Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then BekleyiciMessageSetDescription(yeniKucukMesaj)
        ' DoEvents lets the UI thread paint the form before the caller goes on with long work.
        Application.DoEvents()
    End Sub

    Public Sub BekleyiciMessageOpen()

        If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm()

        ' This overload shows the wait form with AnaFrm as its parent form.
        SplashScreenManager.ShowForm(AnaFrm, GetType(bekleyici), True, True, False)

        Application.DoEvents()
    End Sub

    Public Sub BekleyiciMessageClose()

        If SplashScreenManager.Default IsNot Nothing Then
            SplashScreenManager.CloseForm()
        End If

    End Sub


    ''' <summary>
    ''' If no form is showing or the text is blank, a new form is opened. The description is set
    ''' only for non-blank text.
    ''' </summary>
    Public Sub BekleyiciMessageSetDescription(yeniKucukMesaj As String)
        If Not SplashScreenManager.Default Is Nothing And Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then
            SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
        Else
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If Not SplashScreenManager.Default Is Nothing And Not String.IsNullOrWhiteSpace(yeniKucukMesaj) Then
                SplashScreenManager.Default.SetWaitFormDescription(yeniKucukMesaj)
            End If
        End If

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The caption is set even when blank, and a form is opened first if none is showing.
    ''' </summary>
    Public Sub BekleyiciMessageSetCaption(yeniBuyukMesaj As String)
        If Not SplashScreenManager.Default Is Nothing Then
            SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
        Else
            SplashScreenManager.ShowForm(GetType(bekleyici))
            If Not SplashScreenManager.Default Is Nothing Then
                SplashScreenManager.Default.SetWaitFormCaption(yeniBuyukMesaj)
            End If
        End If

        Application.DoEvents()
    End Sub

End Module
End Namespace
