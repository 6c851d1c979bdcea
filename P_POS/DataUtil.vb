Imports System.Data.SqlClient


Public Class DataUtil

    ''' <summary>
    ''' Adds one parameter named "@" plus columName to cmd, converting the text columValue according
    ''' to the SQL type name in columType. Type names are compared exactly as written in each Case,
    ''' and anything unmatched is sent as trimmed text. A conversion error is logged with the column
    ''' and value and then rethrown to the caller.
    ''' </summary>
    Public Shared Sub AddParameter(hstbl As Hashtable, cmd As SqlCommand, columName As String, columType As String, columValue As String)
        Try
            Select Case columType
                Case "date"
                    ' A blank date takes the current time as a string, which
                    ' Utility.Util.DateParse then parses back.
                    If String.IsNullOrWhiteSpace(columValue) Then columValue = Now.ToString
                    cmd.Parameters.AddWithValue("@" & columName, Utility.Util.DateParse(columValue.Trim))
                    Exit Select
                Case "datetime"
                    If String.IsNullOrWhiteSpace(columValue) Then columValue = Now.ToString
                    cmd.Parameters.AddWithValue("@" & columName, Utility.Util.DateTimeParse(columValue.Trim))
                    Exit Select
                Case "decimal", "money"
                    ' Decimal, float and real values are parsed with the current culture and
                    ' without removing commas, unlike the integer cases below.
                    cmd.Parameters.AddWithValue("@" & columName, Decimal.Parse(columValue.Trim))
                    Exit Select
                Case "float"
                    cmd.Parameters.AddWithValue("@" & columName, Double.Parse(columValue.Trim))
                    Exit Select
                Case "real"
                    cmd.Parameters.AddWithValue("@" & columName, Single.Parse(columValue.Trim))
                    Exit Select
                Case "bigint"
                    ' Commas are removed before parsing, so "1,250" becomes 1250.
                    cmd.Parameters.AddWithValue("@" & columName, Long.Parse((columValue.Trim().Replace(",", ""))))
                    Exit Select
                Case "int"
                    cmd.Parameters.AddWithValue("@" & columName, Int32.Parse((columValue.Trim().Replace(",", ""))))
                    Exit Select
                Case "smallint"
                    cmd.Parameters.AddWithValue("@" & columName, Short.Parse(columValue.Trim().Replace(",", "")))
                    Exit Select
                Case "tinyint"
                    cmd.Parameters.AddWithValue("@" & columName, Byte.Parse(columValue.Trim()))
                    Exit Select
                Case "bit"
                    ' Sabitler.CInt_ falls back to 0. Any number above 1 is replaced by "1", so
                    ' "5" is sent as "1". The value itself is passed as text.
                    If Sabitler.CInt_(columValue, 0) > 1 Then columValue = "1"
                    cmd.Parameters.AddWithValue("@" & columName, columValue.Trim())
                    Exit Select
                ' The bytes come from hstbl under the column name, not from columValue. A missing
                ' entry or a non-byte-array value is sent as DBNull.
                Case "image" ' resim alani 
                    Dim para As New SqlParameter("@" & columName, SqlDbType.Binary)
                    Dim bytes() As Byte = TryCast(hstbl(columName), Byte())
                    If Not IsNothing(bytes) Then
                        para.Value = bytes
                    Else
                        para.Value = DBNull.Value
                    End If
                    cmd.Parameters.Add(para)
                    Exit Select
                Case Else
                    cmd.Parameters.AddWithValue("@" & columName, columValue.Trim())
                    Exit Select
            End Select
        Catch ex As Exception
            Sabitler.GetLog("DataUtil").WriteError("AddParameter :" & columName & " " & columValue, ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' True only when the first three characters are exactly "VIO". A shorter string such as "VI"
    ''' yields False.
    ''' </summary>
    Public Shared Function IsVioColumn(gelen As String) As Boolean
        If Mid(gelen, 1, 3) = "VIO" Then
            Return True
        End If
        Return False
    End Function
End Class
