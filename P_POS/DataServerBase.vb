' Runs SQL text and stored procedures against SQL Server through the connection strings named
' "SERVER" and "LOCAL" in the application configuration. The constructor picks which of the two
' names the Server property returns, and most query methods look their connection string up
' through that property. A few methods always use "LOCAL". Each method opens and disposes its own
' connection and reports failure through its return value: Nothing, False, 0 or an empty string.
' Most failures are logged through GetLog. The typed getters are thin wrappers that run GetString
' and convert its text.
Imports FastReport
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods
Imports P_POS.SabitlerIslemTipi

Public Class DataServerBase

    ''' <summary>
    ''' Holds the connection-string name used by every method that reads Me.Server. It starts as
    ''' "SERVER", and the constructor may switch it to "LOCAL".
    ''' </summary>
    Dim _Server As String = "SERVER"

    Public ReadOnly Property Server As String
        Get
            Return _Server
        End Get
    End Property

    ''' <summary>
    ''' "SERVER" is kept only when EszamanlamaVarmi is true and the SERVER string is non-empty and
    ''' differs from LOCAL. For example, "Data Source=A;Initial Catalog=X" against "Data
    ''' Source=B;Initial Catalog=X" keeps "SERVER". Every other path falls back to "LOCAL".
    ''' </summary>
    Public Sub New()

        If EszamanlamaVarmi Then
            Dim Server As String = String.Empty
            Dim Local As String = String.Empty
            Try
                ' Spaces are removed so the equality test below ignores spacing. "Data Source=A;
                ' Initial Catalog=X" and "Data Source=A;Initial Catalog=X" therefore count as the
                ' same database. If the SERVER lookup throws, Server stays empty and the next
                ' branch selects "LOCAL". If only the LOCAL lookup throws, Local stays empty and
                ' Server is kept.
                Server = System.Configuration.ConfigurationManager.ConnectionStrings("SERVER").ConnectionString.Replace(" ", "")
                Local = System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString.Replace(" ", "")
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, SabitText.ServerStringAlinamadiVeyaTanimsiz, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End Try

            If Server.Equals(String.Empty) Then

                _Server = "LOCAL"
                Exit Sub

            Else
                ' Both names pointing at the same database leaves nothing to synchronise against,
                ' so the LOCAL name is used and the user is told via Msg.Mesajiver.
                If Server.Equals(Local) Then
                    _Server = "LOCAL"
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, SabitText.EszamanlamavarServerVeLocalStringlerAyni, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Exit Sub
                End If
            End If
        Else
            _Server = "LOCAL"
        End If
    End Sub

    ''' <summary>
    ''' Probes whichever database Server names. A 5-second connect timeout and a 5-second "SELECT 1"
    ''' bound the wait. Any exception, including an unreachable server or a missing connection
    ''' string, yields False.
    ''' </summary>
    Public Function IsConnetDatabase() As Boolean
        Dim sqlConnectionStringBuilder As New SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings(Server).ConnectionString) With {.ConnectTimeout = 5}
        Using sqlConnection As New SqlClient.SqlConnection(sqlConnectionStringBuilder.ToString)
            Try

                sqlConnection.Open()

                Using cmd As SqlCommand = New SqlCommand("SELECT 1", sqlConnection)
                    cmd.CommandTimeout = 5
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        reader.Read()
                    End Using
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns Nothing on any error without writing a log entry, unlike the single-argument
    ''' overload below.
    ''' </summary>
    Function GetDataTableServer(sql As String, nerdenGeliyorsun As String) As DataTable
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Using cmd As New System.Data.SqlClient.SqlCommand(sql, Baglanti)
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataTable
                            ' Fill opens and closes the still-closed connection itself, so no
                            ' explicit Open is needed here.
                            SqlAdapter.Fill(Tablo)
                            Return Tablo
                        End Using
                    End Using
                End Using
            Catch sqlEx As SqlException
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Using
    End Function

    Function GetDataTableServer(sql As String) As DataTable
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Using cmd As New System.Data.SqlClient.SqlCommand(sql, Baglanti)
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataTable
                            SqlAdapter.Fill(Tablo)
                            Return Tablo
                        End Using
                    End Using
                End Using
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(sql, sqlEx)
                Return Nothing
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The result goes into a table named "RaporVerisii", and callers must look it up by that name.
    ''' Errors are logged and give Nothing.
    ''' </summary>
    Function GetDataset(sql As String) As DataSet
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Using cmd As New System.Data.SqlClient.SqlCommand(sql, Baglanti)
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataSet
                            SqlAdapter.Fill(Tablo, "RaporVerisii")
                            Return Tablo
                        End Using
                    End Using
                End Using
            Catch sqlEx As SqlException
                GetLog(GetType(DataBase).ToString).WriteError(sql, sqlEx)
                Return Nothing
            Catch ex As Exception
                GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Always queries the "LOCAL" database, whatever Server holds. It returns True when the first
    ''' result set has at least one row. Errors give False without logging, so False cannot be told
    ''' apart from "no rows".
    ''' </summary>
    Function IsFindLocal(sql As String) As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Baglanti.Open()
                Using cmd As New SqlCommand(sql, Baglanti)
                    ' A CommandTimeout of 0 lets the command wait without a time limit.
                    cmd.CommandTimeout = 0
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        Return dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    Function GetDataTableServer(procedure As String, Optional prmt As Hashtable = Nothing) As DataTable
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Using cmd As New SqlCommand(procedure, Baglanti)
                    cmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        For Each item As DictionaryEntry In prmt
                            ' Keys containing "TARIH" have their value turned to text and parsed
                            ' with DateTime.Parse under the current culture. Text that does not
                            ' parse throws, and the catch below logs it and returns Nothing.
                            If InStr(item.Key.ToString, "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, DateTime.Parse(item.Value.ToString))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, item.Value)
                            End If
                        Next
                    End If
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataTable
                            SqlAdapter.Fill(Tablo)
                            Return Tablo
                        End Using
                    End Using
                End Using
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(procedure, sqlEx)
                Return Nothing
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Runs on the Server database without a timeout. It returns True when at least one row comes
    ''' back. Errors are swallowed and give False, so False covers both "no match" and "failed".
    ''' </summary>
    Function IsFind(sql As String) As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Using cmd As New System.Data.SqlClient.SqlCommand(sql, Baglanti)
                    cmd.CommandTimeout = 0
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataTable
                            SqlAdapter.Fill(Tablo)
                            If Not IsNothing(Tablo) AndAlso Tablo.Rows.Count > 0 Then
                                Return True
                            End If
                            Return False
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns True once ExecuteNonQuery completes, even if no rows were affected. SQL errors are
    ''' logged and give False.
    ''' </summary>
    Public Function SaveRow(sql As String) As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Baglanti.Open()
                Using cmd As New SqlCommand(sql, Baglanti)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(sql, sqlEx)
                Return False
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(sql, ex)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same as SaveRow(sql), but always against the "LOCAL" database.
    ''' </summary>
    Public Function SaveRowLocal(sql As String) As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Baglanti.Open()
                Using cmd As New SqlCommand(sql, Baglanti)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(sql, sqlEx)
                Return False
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(sql, ex)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Baglanti.Open sits outside the Try, so an open failure propagates to the caller as an
    ''' exception instead of returning False. Errors while building parameters or executing are
    ''' logged and give False. Date-like "TARIH" keys are handled as in the stored-procedure
    ''' GetDataTableServer.
    ''' </summary>
    Public Function SaveRow(procedure As String, prmt As Hashtable) As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Baglanti.Open()
            Using cmd As New SqlCommand(procedure, Baglanti)
                Try
                    cmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        For Each item As DictionaryEntry In prmt
                            If InStr(item.Key.ToString, "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, DateTime.Parse(item.Value.ToString))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, item.Value)
                            End If
                        Next
                    End If
                    cmd.ExecuteNonQuery()
                    Return True
                Catch sqlEx As SqlException
                    GetLog(GetType(DataServer).ToString).WriteError(procedure, sqlEx)
                    Return False
                Catch ex As Exception
                    GetLog(GetType(DataServer).ToString).WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Ensures the POS_SON_ALINAN table in the LOCAL database has a row, inserting ID 0 when it is
    ''' empty. It returns True whether or not an insert happened, and False, without logging, on any
    ''' error.
    ''' </summary>
    Public Function SonAlinanYoksaYaz() As Boolean
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                ' The connection is opened explicitly because Cmd2 runs on it after Fill. Fill
                ' leaves an already-open connection open, so the insert can reuse it.
                Baglanti.Open()
                Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ID FROM POS_SON_ALINAN ", Baglanti)
                    cmd.CommandTimeout = 0
                    Using SqlAdapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
                        Using Tablo As New DataTable
                            SqlAdapter.Fill(Tablo)
                            If IsNothing(Tablo) OrElse Tablo.Rows.Count = 0 Then
                                Using Cmd2 As New SqlCommand("INSERT INTO POS_SON_ALINAN (ID) VALUES (0)", Baglanti)
                                    Cmd2.ExecuteNonQuery()
                                End Using
                            End If
                            Return True
                        End Using
                    End Using
                End Using
            Catch sqlEx As SqlException
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Reads ID from the first row of POS_SON_ALINAN in LOCAL and converts it via Clng_ with 0 as
    ''' the second argument. The Return inside the While acts as a single-row read. An empty table
    ''' and an error both return 0.
    ''' </summary>
    Public Function SonAlinan() As Long
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Baglanti.Open()
                Using SqlCommand As New SqlCommand("SELECT ID FROM POS_SON_ALINAN", Baglanti)
                    SqlCommand.CommandTimeout = 0
                    Using dr As SqlDataReader = SqlCommand.ExecuteReader
                        While dr.Read
                            Return Clng_(dr(0), 0)
                        End While
                    End Using
                End Using
                Return 0
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError("SELECT ID FROM POS_SON_ALINAN", sqlEx)
                Return 0
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError("SELECT ID FROM POS_SON_ALINAN", ex)
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. A DBNull value becomes an empty string
    ''' through ToString. No rows and errors also give String.Empty, so callers cannot distinguish
    ''' these cases.
    ''' </summary>
    Function GetString(sql As String) As String
        Dim deger As String = String.Empty
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Baglanti.Open()
                Using cmd As New SqlCommand(sql, Baglanti)
                    cmd.CommandTimeout = 0
                    Using reader As SqlDataReader = cmd.ExecuteReader
                        While reader.Read
                            deger = reader(0).ToString
                            Exit While
                        End While
                    End Using
                End Using
                Return deger
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(sql, sqlEx)
                Return String.Empty
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Unlike GetString(sql), the loop does not exit early. deger ends up holding the first column
    ''' of the last row of the first result set; rows "A", "B", "C" return "C".
    ''' </summary>
    Function GetString(procedure As String, prmt As Hashtable) As String
        Dim deger As String = String.Empty
        Using Baglanti As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
            Try
                Baglanti.Open()
                Using cmd As New SqlCommand(procedure, Baglanti) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If IsNothing(prmt) = False Then
                        For Each item As DictionaryEntry In prmt
                            If InStr(item.Key.ToString, "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, DateTime.Parse(item.Value.ToString))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString, item.Value)
                            End If
                        Next
                    End If
                    Using reader As SqlDataReader = cmd.ExecuteReader
                        While reader.Read
                            deger = reader(0).ToString
                        End While
                    End Using
                End Using
                Return deger
            Catch sqlEx As SqlException
                GetLog(GetType(DataServer).ToString).WriteError(procedure, sqlEx)
                Return String.Empty
            Catch ex As Exception
                GetLog(GetType(DataServer).ToString).WriteError(procedure, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Also keeps the last row's first column, converted via Clng_, and leaves 0 when no rows come
    ''' back. hataVarmi is set False on success and True on error, which lets callers tell a real 0
    ''' from a failure.
    ''' </summary>
    Function GetLong(procedure As String, prmt As Hashtable, ByRef hataVarmi As Boolean) As Long
        Dim sonuc As Long
        Dim conn As New System.Data.SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Me.Server).ConnectionString)
        Try
            conn.Open()
            Using cmd As New SqlCommand(procedure, conn) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                If IsNothing(prmt) = False Then
                    For Each item As DictionaryEntry In prmt
                        If InStr(item.Key.ToString, "TARIH") > 0 Then
                            cmd.Parameters.AddWithValue("@" & item.Key.ToString, DateTime.Parse(item.Value.ToString))
                        Else
                            cmd.Parameters.AddWithValue("@" & item.Key.ToString, item.Value)
                        End If
                    Next
                End If
                Using Okuyucu As SqlDataReader = cmd.ExecuteReader
                    While Okuyucu.Read
                        sonuc = Clng_(Okuyucu(0), 0)
                    End While
                End Using
            End Using
            hataVarmi = False
            Return sonuc
        Catch sqlEx As SqlException
            GetLog(GetType(DataServer).ToString).WriteError(procedure, sqlEx)
            hataVarmi = True
            Return 0
        Catch ex As Exception
            GetLog(GetType(DataServer).ToString).WriteError(procedure, ex)
            hataVarmi = True
            Return 0
        Finally
            ' Disposing in Finally closes the connection on every path, including the early Return
            ' statements inside the Try.
            If conn IsNot Nothing Then conn.Dispose()
        End Try

    End Function

    Function Degerver(sql As String) As String
        Return GetString(sql)
    End Function

    Function Degerver(procedure As String, Optional prmt As Hashtable = Nothing) As String
        Return GetString(procedure, prmt)
    End Function

    ''' <summary>
    ''' Any failure inside GetString reaches CDec_ as an empty string, together with 0 as its second
    ''' argument. The same holds for the other typed getters below.
    ''' </summary>
    Function GetDecimal(sql As String) As Decimal
        Return CDec_(GetString(sql), 0)
    End Function

    Function GetDouble(sql As String) As Double
        Return CDbl_(GetString(sql), 0)
    End Function

    Function GetInt(sql As String) As Integer
        Return CInt_(GetString(sql), 0)
    End Function

    Function GetLong(sql As String) As Long
        Return Clng_(GetString(sql), 0)
    End Function

    ''' <summary>
    ''' Unlike the three-argument overload, this one cannot report errors. It takes the last row's
    ''' value through GetString(procedure, prmt).
    ''' </summary>
    Function GetLong(procedure As String, prmt As Hashtable) As Long
        Return Clng_(GetString(procedure, prmt), 0)
    End Function

    Function GetDecimalProcedure(procedure As String, prmt As Hashtable) As Decimal
        Return CDec_(GetString(procedure, prmt), 0)
    End Function

    ''' <summary>
    ''' Each call advances the SATIR_NO sequence on the Server database. A number fetched but not
    ''' used is consumed all the same.
    ''' </summary>
    Function GetSatirNo() As Long
        Return Clng_(GetString("SELECT NEXT VALUE FOR SATIR_NO"), 0)
    End Function

    ''' <summary>
    ''' CDate_ is called with only the text, so an empty result from a failed or empty query is
    ''' passed to it unchanged.
    ''' </summary>
    Function GetDate(sql As String) As DateTime
        Return CDate_(GetString(sql))
    End Function

End Class
