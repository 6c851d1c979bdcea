' KayitDurumu carries the result of a database save (id, error flag, exceptions) and maps a
' SqlException number to a message key. Log4 writes error and info entries through the shared
' log4net logger in Sabitler.IlogItem, each prefixed with the current user name. Info entries are
' written only when the LOG app setting converts to true. Log4's default property switches the
' shared logger to one named after the given class and returns Sabitler.GetLog. Because the logger
' is shared, the last name requested applies to all later writes.
Imports log4net
Imports System.Data.SqlClient

Public Class KayitDurumu
  Implements IDisposable

  Sub New()
    Hatavarmi = False
    HatayiGosterdi = False
    Exception = Nothing
    Nerden = String.Empty
    _id = 0
    _sqlException = Nothing
  End Sub

  Private _id As Int64 = 0
  Private _sqlException As SqlException = Nothing

  Public Property Nerden As String = String.Empty
  Public Property Hatavarmi As Boolean = False
  Public Property HatayiGosterdi As Boolean = False
  Public Property Exception As Exception = Nothing

  ''' <summary>
  ''' Setting an id clears the error flag, both exceptions and Nerden, so error details must be set
  ''' after the id, not before. HatayiGosterdi is left as it is.
  ''' </summary>
  Public Property Id As Int64
    Get
      Return _id
    End Get
    Set(value As Int64)
      _id = value
      Hatavarmi = False
      _sqlException = Nothing
      Exception = Nothing
      Nerden = String.Empty
    End Set
  End Property

  Public Property SqlException As SqlException
    Get
      Return _sqlException
    End Get
    Set(value As SqlException)
      _sqlException = value
      If (Not IsNothing(_sqlException)) Then
        HatayiGosterdi = False
      End If
    End Set
  End Property

  Public ReadOnly Property HataMesaj As MesajBilgi
    Get

      Dim msg As New MesajBilgi

      ' When the error is already marked as shown, an empty MesajBilgi with Nothing fields is
      ' returned. This getter never sets the mark itself.
      If (Not HatayiGosterdi) Then

        If (Not IsNothing(_sqlException)) Then
          Select Case _sqlException.Number
            Case 547                                        ' FK_TABLE_TABLE Foreign Key hatası

              ' Searches the full exception text, and DELETE takes precedence. If neither DELETE
              ' nor INSERT/UPDATE appears, Mesaj stays Nothing.
              If (InStr(_sqlException.ToString(), "DELETE") > 0) Then
                msg.Mesaj = "KULLANILMIS_BIR_KARTI_SILEMEZSINIZ"
                msg.MesajEki = _sqlException.Message.ToString()
              ElseIf (InStr(_sqlException.ToString(), "INSERT") > 0 Or InStr(_sqlException.ToString(), "UPDATE") > 0) Then
                msg.Mesaj = "bosgecilemez"
              End If

            Case 53, 121              ' 121 connection timeout önemli... (121) Önemli
              msg.Mesaj = "sql_balantisorunu"

            Case 58, 308
              msg.Mesaj = "INDEX_PROBLEMI"
            Case 233
              ' Clears all connection pools and leaves Mesaj empty.
              SqlConnection.ClearAllPools()
            Case 207
              msg.Mesaj = "DATA_SAHA_PORBLEMI"

            Case Else
              msg.Mesaj = _sqlException.Message
          End Select
        End If

        ' The general exception message replaces any MesajEki set by the DELETE branch.
        If (Not IsNothing(Exception)) Then
          msg.MesajEki = Exception.Message.ToString()
        End If

        Return msg

      Else
        Return msg
      End If
    End Get
  End Property

  Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Private _disposed As Boolean = False          ' Bellek boşaltıdımı 

  Protected Overridable Sub Dispose(disposing As Boolean)
    ' Later calls do nothing. Nerden becomes Nothing here, while the constructor uses an empty
    ' string.
    If Not _disposed Then
      If (disposing) Then
        _id = 0
        Hatavarmi = False
        _sqlException = Nothing
        Exception = Nothing
        Nerden = Nothing
        HatayiGosterdi = False
      End If
      _disposed = True
    End If
  End Sub

  Public Class MesajBilgi

    Public Mesaj As String
    Public MesajEki As String

  End Class

End Class

Public Class Log4

  ''' <summary>
  ''' Set only in the constructor. A missing or non-true LOG setting leaves it False, which silences
  ''' WriteLog but not WriteError.
  ''' </summary>
  Public ReadOnly LogWrite As Boolean = False

  Sub New()
    If (Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("LOG"))) Then
      If (Sabitler.CBool_(System.Configuration.ConfigurationManager.AppSettings("LOG"), False)) Then
        LogWrite = True
      End If
    End If
  End Sub

  Sub WriteError(message As Object)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString())
  End Sub

  ''' <summary>
  ''' Writes two entries: one with the exception attached and one with its stack trace as text.
  ''' </summary>
  Sub WriteError(exceptin As Exception)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - ", exceptin)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & exceptin.StackTrace)
  End Sub

  Sub WriteError(message As Object, prmt As Hashtable, exceptin As Exception)
    ' The parameter text is appended directly after the message, with no separator.
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString() & prmt.ExHastableToString(), exceptin)
  End Sub

  Sub WriteError(message As Object, exceptin As Exception)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
  End Sub

  Sub WriteError(message As Object, exceptin As SqlClient.SqlException)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
  End Sub

  Sub WriteError(message As Object, prmt As Hashtable, exceptin As SqlClient.SqlException)
    Sabitler.IlogItem.Error("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString() & prmt.ExHastableToString(), exceptin)
  End Sub

  Sub WriteLog(message As Object)
    If (LogWrite) Then
      Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString())
    End If
  End Sub

  Sub WriteLog(exceptin As Exception)
    If (LogWrite) Then
      Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - ", exceptin)
    End If
  End Sub

  Sub WriteLog(message As Object, exceptin As Exception)
    If (LogWrite) Then
      Sabitler.IlogItem.Info("Kullanıcı : " & Sabitler.KullaniciAd & " - " & message.ToString(), exceptin)
    End If
  End Sub

  ''' <summary>
  ''' Replaces the shared logger only when none exists or its name differs from className.
  ''' </summary>
  Private Sub SetIlogItem(className As String)

    If (IsNothing(Sabitler.IlogItem)) Then
      Sabitler.IlogItem = LogManager.GetLogger(className)
    Else
      If (Not Sabitler.IlogItem.Logger.Name.Equals(className)) Then
        Sabitler.IlogItem = LogManager.GetLogger(className)
      End If
    End If

  End Sub


  ''' <summary>
  ''' Used as Log4("ClassName").WriteError(...). It returns Sabitler.GetLog, not necessarily this
  ''' instance.
  ''' </summary>
  Default Public ReadOnly Property Instance(ByVal className As String) As Log4
    Get
      SetIlogItem(className)

      Return Sabitler.GetLog
    End Get
  End Property

End Class
