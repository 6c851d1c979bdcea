''' <summary>
''' Holds the outcome of a save: an Id on success, or the error flags and exceptions. Notlar.Save
''' reads it through LocalDataLayer.KayitDurumu.
''' </summary>
Public Class KayitDurumu

    Implements IDisposable

    Private _id As Long = 0
    Private _sqlException As System.Data.SqlClient.SqlException = Nothing

    Public Class MesajBilgi
        Public Mesaj As String
        Public MesajEki As String
    End Class

#Region "Sonuc Degerler"
    Public Sub New()

    End Sub

    Public Property Nerden As String = String.Empty
    Public Property Hatavarmi As Boolean = False
    Public Property HatayiGosterdi As Boolean = False
    Public Property Exception As Exception = Nothing

    ''' <summary>
    ''' Assigning an Id clears Hatavarmi, both exceptions and Nerden, so a success wipes out any
    ''' earlier failure. HatayiGosterdi is not touched.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return (_id)
        End Get
        Set(ByVal Value As Long)
            _id = Value
            Me.Hatavarmi = False
            Me._sqlException = Nothing
            Me.Exception = Nothing
            Nerden = String.Empty
        End Set
    End Property

    ''' <summary>
    ''' A new non-null exception resets HatayiGosterdi so its message is produced again. This setter
    ''' does not set Hatavarmi.
    ''' </summary>
    Public Property SqlException() As System.Data.SqlClient.SqlException
        Get
            Return (_sqlException)
        End Get
        Set(ByVal Value As System.Data.SqlClient.SqlException)
            _sqlException = Value
            If (IsNothing(_sqlException) = False) Then
                HatayiGosterdi = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Once HatayiGosterdi is True, an empty MesajBilgi is returned. Otherwise the SQL error number
    ''' is mapped to a message key. For 547 the message depends on whether the exception text
    ''' contains DELETE, INSERT or UPDATE; with none of these, Mesaj stays Nothing. For 233 the
    ''' connection pools are cleared and Mesaj stays Nothing. A set Exception then overwrites
    ''' MesajEki, including the 547 DELETE text.
    ''' </summary>
    Public ReadOnly Property HataMesaj As MesajBilgi
        Get
            Dim mb As New MesajBilgi
            If (HatayiGosterdi = False) Then
                If (IsNothing(_sqlException) = False) Then
                    Select Case _sqlException.Number
                        Case 547
                            If (InStr(_sqlException.ToString, "DELETE") > 0) Then
                                mb.Mesaj = "KULLANILMIS_BIR_KARTI_SILEMEZSINIZ"
                                mb.MesajEki = _sqlException.Message.ToString
                            ElseIf (InStr(_sqlException.ToString, "INSERT") > 0 Or InStr(_sqlException.ToString, "UPDATE") > 0) Then
                                mb.Mesaj = "bosgecilemez"
                            End If
                        Case 53, 121 '53 Sql Balantisi Yok , 121 kablosuz network ile baglaniyor ve bagli olan bilgisayar uzerinde kablosuz yok,internetini kapatmis
                            mb.Mesaj = "sql_balantisorunu"
                        Case 58, 308 'Index bulunamadi hatasi
                            mb.Mesaj = "INDEX_PROBLEMI"
                        Case 233
                            Data.SqlClient.SqlConnection.ClearAllPools()
                        Case 207
                            mb.Mesaj = "DATA_SAHA_PORBLEMI"
                        Case Else
                            mb.Mesaj = _sqlException.Message
                    End Select
                End If
                If (IsNothing(Exception) = False) Then
                    mb.MesajEki = Exception.Message.ToString
                End If
                Return mb
            Else
                Return mb
            End If
        End Get
    End Property
#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' A second call does nothing. Nerden becomes Nothing here, not an empty string.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If _disposed Then Exit Sub
        If disposing Then
            _id = 0
            Me.Hatavarmi = False
            Me._sqlException = Nothing
            Me.Exception = Nothing
            Me.Nerden = Nothing
            Me.HatayiGosterdi = False
        End If
        _disposed = True
    End Sub

#End Region


End Class
