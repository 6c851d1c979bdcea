Imports System.Configuration
Public Class Log4

    ''' <summary>
    ''' This is True only when the LOG app setting exists and CBool_ turns it into True, and it is
    ''' set only in the constructor. It controls the Info writes only; errors are always logged.
    ''' </summary>
    Public ReadOnly LogWrite As Boolean = False

    Public Sub New()
        If IsNothing(ConfigurationManager.AppSettings("LOG")) = False AndAlso Sabitler.CBool_(ConfigurationManager.AppSettings("LOG"), False) Then LogWrite = True
    End Sub

    '=========================Error ========================================================================================================================

    Public Sub WriteError(ByVal message As Object)
        ' Every entry starts with "Kullanıcı : " and the current user name. The Hashtable
        ' overloads add the ExHastableToString text after the message.
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString())
    End Sub
    Public Sub WriteError(ByVal exceptin As Exception)
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - ", exceptin)
    End Sub
    Public Sub WriteError(ByVal message As Object, ByVal prmt As Hashtable, ByVal exceptin As Exception)
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString() & prmt.ExHastableToString, exceptin)
    End Sub
    Public Sub WriteError(ByVal message As Object, ByVal exceptin As Exception)
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
    End Sub
    Public Sub WriteError(ByVal message As Object, ByVal exceptin As SqlClient.SqlException)
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
    End Sub
    Public Sub WriteError(ByVal message As Object, ByVal prmt As Hashtable, ByVal exceptin As SqlClient.SqlException)
        Sabitler.IlogItem.[Error]("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString() & prmt.ExHastableToString, exceptin)
    End Sub
    '=========================LoG (BİLGİ) =======================================================================================================================
    Public Sub WriteLog(ByVal message As Object)
        If LogWrite Then Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString())
    End Sub
    Public Sub WriteLog(ByVal exceptin As Exception)
        If LogWrite Then Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - ", exceptin)
    End Sub
    Public Sub WriteLog(ByVal message As Object, ByVal exceptin As Exception)
        If LogWrite Then Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
    End Sub

    ''' <summary>
    ''' The shared logger is replaced only when the requested class name differs from its current
    ''' name. Because all Log4 users write through Sabitler.IlogItem, it carries the name most
    ''' recently asked for.
    ''' </summary>
    Private Sub SetIlogItem(ByVal className As String)
        If IsNothing(Sabitler.IlogItem) Then
            Sabitler.IlogItem = log4net.LogManager.GetLogger(className)
        Else
            If (Sabitler.IlogItem.Logger.Name.Equals(className) = False) Then
                Sabitler.IlogItem = log4net.LogManager.GetLogger(className)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Indexing by class name, as in log("Cls").WriteError(...), switches the shared logger first.
    ''' It then returns Sabitler.GetLog() rather than Me.
    ''' </summary>
    Default Public ReadOnly Property Instance(ByVal className As String) As Log4
        Get
            SetIlogItem(className)
            Return Sabitler.GetLog()
        End Get
    End Property


End Class
