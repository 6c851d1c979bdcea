Imports System.Configuration
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Kuruhal is a single shared instance. Export writes one receipt to a JSON file in dirPath, named
''' after its YAZAR_KASA_FIS_NO, and then calls Send. Send uploads every file in that folder through
''' ServerDataLayer and deletes a file only after it saves without error. Files that fail stay in
''' the folder and are sent again the next time Export runs.
''' </summary>
Public Class Kuruhal
    ''' <summary>
    ''' Read once from Has in the constructor, so a FRNCSM connection string added or removed after
    ''' the first GetInstance call is not seen.
    ''' </summary>
    Private _has As Boolean
    Private dirPath As String = Application.StartupPath + "\json\"

    ''' <summary>
    ''' A Lazy built from just a factory uses the thread-safe mode, so only one Kuruhal is ever
    ''' constructed, even when GetInstance is first called from several threads.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of Kuruhal)(Function() New Kuruhal())

    Public Shared ReadOnly Property GetInstance As Kuruhal
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        _has = Has

    End Sub
    ''' <summary>
    ''' Every item in valueArray must be a Hashtable with a TABLO entry: the loop cast fails for
    ''' other items, and ToString on a missing TABLO throws. Only FIS and FIS_DETAY rows are kept.
    ''' </summary>
    Public Sub Export(valueArray As ArrayList)
        If _has = False Then Return
        Dim table As New ArrayList
        Dim fisnu = ""

        For Each row As Hashtable In valueArray
            ' ID is set to 0 on every incoming row, including the ones that are dropped, and the
            ' caller's own Hashtables are changed.
            row("ID") = 0
            If row("TABLO").ToString = "FIS" Then
                table.Add(row)
                ' If more than one FIS row arrives, the last one names the file. If none arrives,
                ' the name is only the extension.
                fisnu = row("YAZAR_KASA_FIS_NO").ToString
            End If
            If row("TABLO").ToString = "FIS_DETAY" Then table.Add(row)
        Next

        Dim jsonString As String = JsonConvert.SerializeObject(table, Formatting.Indented)

        ' Dosya yolunu ve adını belirle
        Dim dosyaAdi As String = fisnu & ".json"
        ' A second export with the same receipt number overwrites the earlier file.
        Dim dosyaYolu As String = Path.Combine(dirPath, dosyaAdi)

        ' JSON verisini dosyaya yaz
        Try

            ' Errors while creating the folder or writing the file are swallowed, and Send still
            ' runs for any files already waiting.
            If Not Directory.Exists(dirPath) Then Directory.CreateDirectory(dirPath)
            File.WriteAllText(dosyaYolu, jsonString)
        Catch ex As Exception
        End Try

        Send()
    End Sub

    Private Sub Send()
        Dim frn As String = ConfigurationManager.ConnectionStrings("FRNCSM")?.ConnectionString
        Dim local As String = ConfigurationManager.ConnectionStrings("LOCAL")?.ConnectionString
        Dim sql As String = ConfigurationManager.ConnectionStrings("SERVER")?.ConnectionString
        ' Visual Basic string equality treats Nothing as equal to an empty string, so two missing
        ' entries compare equal and Send returns early.
        If frn = local OrElse frn = sql Then Return

        If String.IsNullOrWhiteSpace(frn) = False Then
            ' klasördeki tüm dosyaları al
            Dim dosyalar() As String = Directory.GetFiles(dirPath)

            If dosyalar.Length = 0 Then Return

            ' Limits each connection attempt to 5 seconds.
            Dim connection As New System.Data.SqlClient.SqlConnectionStringBuilder(frn) With {.ConnectTimeout = 5}
            ' her dosya için işlem yap
            For Each dosya As String In dosyalar
                Dim table As ArrayList = Nothing
                ' A file that cannot be parsed is kept and skipped, so the remaining files are still sent.
                Try
                    table = FromJson(dosya)
                Catch ex As JsonException
                    Continue For
                End Try

                ' A new ServerDataLayer is created and disposed for each file.
                Using server As New ServerDataLayer
                    server.SaveFrnscMerkez(table, "KURUHAL", connection.ConnectionString)
                    ' When Hatavarmi is not False, the file is kept for a later Send.
                    If server.KayitDurumu.Hatavarmi = False Then File.Delete(dosya)
                End Using
            Next
        End If

    End Sub

    ''' <summary>
    ''' The parsed values keep only JSON types, not the original CLR types. An Integer 5 comes back
    ''' as a Long 5, a Decimal 12.5 as a Double 12.5, and ISO date strings are parsed as DateTime
    ''' values.
    ''' </summary>
    Private Function FromJson(filePath As String) As ArrayList
        Dim tableJson As String = File.ReadAllText(filePath)
        Dim tableData As New ArrayList

        ' JSON verisini JArray olarak ayrıştır
        Dim jsonArray As JArray = JArray.Parse(tableJson)

        ' Her bir satırı ve değerleri işle
        For Each jsonToken As JToken In jsonArray
            ' A token that is not an object still adds an empty Hashtable.
            Dim rowTable As New Hashtable()

            ' JToken'ın ilgili değerlerini al
            If TypeOf jsonToken Is JObject Then
                Dim jsonRow As JObject = DirectCast(jsonToken, JObject)
                For Each jsonProperty As JProperty In jsonRow.Properties()
                    Dim columnName As String = jsonProperty.Name
                    Dim columnValue As Object

                    ' JProperty'ın veri tipine göre değeri oku
                    If jsonProperty.Value.Type = JTokenType.Null Then
                        columnValue = Nothing
                    ElseIf jsonProperty.Value.Type = JTokenType.Integer Then
                        columnValue = jsonProperty.Value.ToObject(Of Long)()
                    ElseIf jsonProperty.Value.Type = JTokenType.Float Then
                        columnValue = jsonProperty.Value.ToObject(Of Double)()
                    ElseIf jsonProperty.Value.Type = JTokenType.Boolean Then
                        columnValue = jsonProperty.Value.ToObject(Of Boolean)()
                    ElseIf jsonProperty.Value.Type = JTokenType.Date Then
                        columnValue = jsonProperty.Value.ToObject(Of DateTime)()
                    Else
                        ' Strings and any nested arrays or objects are stored as their text.
                        columnValue = jsonProperty.Value.ToString()
                    End If

                    rowTable(columnName) = columnValue
                Next
            End If

            tableData.Add(rowTable)
        Next

        ' Only the first FIS row gets FRANCHISE_ID and ACIKLAMA, and it takes the Sabitler values
        ' current at upload time, not at save time.
        For Each row As Hashtable In tableData
            If row.ContainsKey("TABLO") Then
                If row("TABLO").ToString = "FIS" Then
                    row("FRANCHISE_ID") = Sabitler.FrncsId
                    row("ACIKLAMA") = Sabitler.FirmaAdi
                    Exit For
                End If
            End If
        Next

        Return tableData
    End Function

    ''' <summary>
    ''' True when FRNCSM has a non-blank connection string. Any exception while reading the
    ''' configuration gives False.
    ''' </summary>
    Private ReadOnly Property Has As Boolean
        Get
            Try

                Dim frn As String = ConfigurationManager.ConnectionStrings("FRNCSM")?.ConnectionString

                If String.IsNullOrWhiteSpace(frn) Then Return False
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Get
    End Property
End Class
