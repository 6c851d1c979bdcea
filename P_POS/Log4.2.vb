' Wraps log4net so that every entry starts with the current user name. Error writes always go out,
' while Info writes happen only when the LOG app setting converts to True. That setting is read
' once, in the constructor. The default Instance indexer points the shared IlogItem at a logger
' named after the given class and then returns GetLog, so callers index by class name before
' writing.
Imports System.Data.SqlClient
Imports System.Configuration

Public Class Log4
    Public ReadOnly LogWrite As Boolean = False

    Sub New()
        ' A missing setting, or one that doesn't convert, leaves LogWrite False, because CBool_
        ' gets False as its fallback.
        If Not IsNothing(ConfigurationManager.AppSettings("LOG")) AndAlso
            CBool_(ConfigurationManager.AppSettings("LOG"), False) Then
            LogWrite = True
        End If
    End Sub

    Public Sub WriteError(ByVal message As Object)
        ' The WriteError overloads ignore LogWrite, so errors are logged even when LOG is off.
        IlogItem.Error("Kullanıcı : " + KullaniciAd + " - " + message.ToString())
    End Sub

    Public Sub WriteError(ByVal exceptin As Exception)
        IlogItem.Error("Kullanıcı : " + KullaniciAd + " - ", exceptin)
    End Sub

    Public Sub WriteError(ByVal message As Object, ByVal exceptin As Exception)
        IlogItem.Error("Kullanıcı : " + KullaniciAd + " - " + message.ToString(), exceptin)
    End Sub

    Public Sub WriteError(ByVal message As Object, ByVal exceptin As SqlException)
        IlogItem.Error("Kullanıcı : " + KullaniciAd + " - " + message.ToString(), exceptin)
    End Sub

    Public Sub WriteLog(ByVal message As Object)
        If LogWrite Then
            IlogItem.Info("Kullanıcı : " + KullaniciAd + " - " + message.ToString())
        End If
    End Sub

    Public Sub WriteLog(ByVal exceptin As Exception)
        If LogWrite Then
            IlogItem.Info("Kullanıcı : " + KullaniciAd + " - ", exceptin)
        End If
    End Sub

    Public Sub WriteLog(ByVal message As Object, ByVal exceptin As Exception)
        If LogWrite Then
            IlogItem.Info("Kullanıcı : " + KullaniciAd + " - " + message.ToString(), exceptin)
        End If
    End Sub

    Private Sub SetIlogItem(className As string)
        ' The logger is replaced only when the requested name differs. Calling Instance("Notlar")
        ' twice keeps the same logger, and a later Instance("Satis") swaps it.
        If IsNothing(IlogItem )Then
            IlogItem = log4net.LogManager.GetLogger(className)
        ElseIf Not IlogItem.Logger.Name.Equals(className) Then
            IlogItem = log4net.LogManager.GetLogger(className)
        End If
    End Sub

    ''' <summary>
    ''' Being the Default property, it allows calls shaped like obj("Notlar").WriteLog(...).
    ''' </summary>
    Default Public ReadOnly Property Instance(ByVal className As String) As Log4
        Get
            SetIlogItem(className)
            Return GetLog
        End Get
    End Property
End Class
