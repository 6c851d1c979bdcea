' Builds and queries a Lucene full-text index of product names read through DataLayer. Ogren reads
' SearchView rows and widens each name with abbreviations from the KISALTMA table and with
' punctuation-blanked variants. It then appends the name's syllables, writes every Product
' property into a fresh index in a temporary folder, and swaps that folder in for the live one.
' Search parses a keyword against the live folder and returns the Id values of up to 100 hits. One
' shared instance, created under a lock, holds the analyzer, the directory and the abbreviation
' map, which is loaded once at construction.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Lucene.Net.Analysis
Imports Lucene.Net.Documents
Imports Lucene.Net.Index
Imports Lucene.Net.QueryParsers
Imports Lucene.Net.Search
Imports Lucene.Net.Store

Public Class LuceneEngine

#Region " Constructor "

    ''' <summary>
    ''' Private, so instances come only through GetInstance; the abbreviation map is filled here
    ''' once, so KISALTMA rows added later are not seen.
    ''' </summary>
    Private Sub New()
        _analyzer = New WhitespaceAnalyzer()
        ' Search opens a new IndexSearcher on this directory per call, so each search reads
        ' whatever index the live path holds at that moment, including one swapped in by
        ' AddToIndex.
        _directory = FSDirectory.Open("C:\LuceneIndex")
        KestirmeleriAl()
    End Sub

#End Region

#Region " Members "

    Private ReadOnly _analyzer As Analyzer
    ''' <summary>
    ''' Working state for AddToIndex only, replaced on every call.
    ''' </summary>
    Private _indexWriter As IndexWriter
    Private _document As Lucene.Net.Documents.Document
    Private ReadOnly _directory As Directory

    Private Shared _instance As LuceneEngine
    Private ReadOnly _kisaltmalar As New Dictionary(Of String, String)

    ''' <summary>
    ''' Characters that GetNewName blanks out, one at a time, to make extra variants of a word.
    ''' </summary>
    Private ReadOnly _replaceChar As New List(Of Char) From {
        Chr(46),
        Chr(44),
        Chr(45),
        Chr(58),
        Chr(39)
    }

#End Region

#Region " öğrenme algoritması için karakter kümesi "

    ''' <summary>
    ''' Letter sets for CumleHeceleme; both cases are listed because every lookup is ordinal and
    ''' case-sensitive.
    ''' </summary>
    Private Const SesliHarfler As String = "aeıioöuüAEIİOÖUÜ"
    Private Const SessizHarfler As String = "bçdfgğhjklmnprsştvyzBÇDFGĞHJKLMNPRSŞTVYZ"
    ''' <summary>
    ''' Includes the space, which CumleHeceleme appends as an end marker.
    ''' </summary>
    Private Const OzelKarakterler As String = "., ;'!?" & Chr(34)

#End Region

#Region " SingleTone "

    Private Shared ReadOnly [Lock] As Object = New Object

    ''' <summary>
    ''' Locks on every read so the first caller builds the instance; if the constructor throws,
    ''' _instance stays Nothing and the next call tries again.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As LuceneEngine
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then _instance = New LuceneEngine
            End SyncLock
            Return _instance
        End Get
    End Property

#End Region

#Region " Methods "

    Private Sub KestirmeleriAl()
        Using rdt As ResultDataTable = DataLayer.GetInstance.GetDataTable("SELECT * FROM KISALTMA")
            If rdt.NotNothing Then
                ' Dictionary.Add throws on a repeated KELIME value, which aborts construction;
                ' keys match case-sensitively.
                rdt.Value.Rows.Cast(Of DataRow).ToList.ForEach(Sub(row) _kisaltmalar.Add(
                                                                   row("KELIME").ToString, row("KISALTMA").ToString))
            End If
        End Using
    End Sub

    Private Sub AddToIndex(products As IEnumerable)
        Dim ldir As Directory = FSDirectory.Open("C:\LuceneIndexTemp")
        ' create=True discards any index left in the temp folder, so each run builds from scratch.
        _indexWriter = New IndexWriter(ldir, _analyzer, True, IndexWriter.MaxFieldLength.UNLIMITED)
        Using _indexWriter
            For Each product As Product In products
                _document = New Lucene.Net.Documents.Document()
                ' Changes the caller's Product: a name "kalem" becomes "kalem ka lem", so a query
                ' for one syllable also matches.
                product.Name &= " " & CumleHeceleme(product.Name)
                ' Every public property, Id included, becomes a stored, analyzed field named after
                ' it; Search later reads Id back as text, and a property holding Nothing throws at
                ' ToString.
                For Each prop As Reflection.PropertyInfo In product.GetType.GetProperties
                    _document.Add(New Field(prop.Name,
                                            prop.GetValue(product).ToString,
                                            Field.Store.YES,
                                            Field.Index.ANALYZED))
                Next
                _indexWriter.AddDocument(_document)
            Next
            ' The index is merged, committed and closed before the folder is renamed, so the
            ' swapped-in folder is complete.
            _indexWriter.Optimize()
            _indexWriter.Commit()
        End Using
        ' Between the delete and the rename, no index exists at the live path.
        If KlasorVar("C:\LuceneIndex") Then System.IO.Directory.Delete("C:\LuceneIndex", True)
        If KlasorVar("C:\LuceneIndexTemp") Then _
            My.Computer.FileSystem.RenameDirectory("C:\LuceneIndexTemp", "LuceneIndex")
    End Sub

    ''' <summary>
    ''' Under Mono's MONO_IOMAP the backslash is the alternate separator: Lucene, Directory.Delete and
    ''' RenameDirectory read "C:\LuceneIndex" as the folder LuceneIndex inside a folder "C:", while
    ''' DirectoryExists takes the name as it stands. The separators are evened out first; on Windows
    ''' this changes nothing.
    ''' </summary>
    Private Shared Function KlasorVar(yol As String) As Boolean
        Return My.Computer.FileSystem.DirectoryExists(
            yol.Replace(System.IO.Path.AltDirectorySeparatorChar, System.IO.Path.DirectorySeparatorChar))
    End Function

    Public Function Search([field] As String, keyword As String) As List(Of Long)
        ' An empty keyword returns an empty list without opening the index.
        If keyword.NotEmpty Then
            Dim locParser As New QueryParser(Lucene.Net.Util.Version.LUCENE_30, [field], _analyzer)
            ' WhitespaceAnalyzer does not lowercase, so the keyword is lowercased to match the
            ' lowercased names; this also turns operator words such as AND into plain terms, while
            ' quotes and wildcards still go to the parser.
            Dim locQuery As Query = locParser.Parse(keyword.ToLower().Trim)
            Using locSearcher As New IndexSearcher(_directory, True)
                Dim locResult As New List(Of Long)
                ' At most 100 hits, highest score first; the list keeps that order.
                For Each hit As ScoreDoc In locSearcher.Search(locQuery, 100).ScoreDocs
                    Dim locDocument As Lucene.Net.Documents.Document = locSearcher.Doc(hit.Doc)
                    locResult.Add(CType(locDocument.Get("Id"), Long))
                Next
                Return locResult
            End Using
        Else
            Return New List(Of Long)
        End If
    End Function

    Public Sub Ogren()
        AddToIndex(GetProduce)
    End Sub

    Public Function GetProduce() As List(Of Product)
        Dim res As New List(Of Product)
        Using rdt As ResultDataTable = DataLayer.GetInstance.GetDataTable("SELECT * FROM SearchView")
            If rdt.NotNothing Then
                rdt.Value.Rows.Cast(Of DataRow).ToList.ForEach(
                    Sub(row) res.Add(New Product With {.Id = CLng(row("ID")), .Name = GetNewName(CStr(row("AD")))}))

            End If
        End Using
        Return res
    End Function

    Private Function GetNewName(name As String) As String
        Dim kelimeler = name.Split(CType(" ", Char()))
        Dim res As New List(Of String)
        For Each kel As String In kelimeler
            res.Add(kel)
            ' Looks up the word in its original case; lowercasing happens only on the joined
            ' result.
            If _kisaltmalar.ContainsKey(kel) Then res.Add(_kisaltmalar(kel))
            ' Adds one variant per contained character, so a word holding two of them gives two
            ' variants, each with only one character blanked.
            res.AddRange(_replaceChar.Where(Function(c) kel.Contains(c)).Select(Function(c) kel.Replace(c, " ")))
        Next
        Return Util.ListToString(res, " ").ToLower.Trim
    End Function

    Private Function CumleHeceleme(value As String) As String
        ' The trailing space gives every name a closing separator, so the last stretch of text is
        ' copied out.
        value += " "
        Dim locResult As New StringBuilder
        ' j is the 1-based index of the first character not yet copied; i scans from j until a
        ' rule fires, the rule copies from j (not from i), and Continue While restarts the scan at
        ' the new j.
        Dim j As Integer = 1
        Dim hecelerListe As New List(Of String)

        While True
            For i = j To value.Length
                ' Copies only the character at j per pass, so text no rule could cut, such as
                ' "lem" in "kalem ", reaches the result one character at a time and stays joined.
                If OzelKarakterler.IndexOf(value.Substring(i - 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                    locResult.Append(value.Substring(j - 1, 1))
                    j += 1
                    Continue While
                ElseIf SessizHarfler.IndexOf(value.Substring(i - 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                    If SesliHarfler.IndexOf(value.Substring(i, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                        If SessizHarfler.IndexOf(value.Substring(i + 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                            If SesliHarfler.IndexOf(value.Substring(i + 2, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                                locResult.Append(value.Substring(j - 1, 2))
                                locResult.Append("-")
                                j += 2
                                Continue While
                            ElseIf SessizHarfler.IndexOf(value.Substring(i + 2, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                                If SesliHarfler.IndexOf(value.Substring(i + 3, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                                    locResult.Append(value.Substring(j - 1, 3))
                                    locResult.Append("-")
                                    j += 3
                                    Continue While
                                ElseIf SessizHarfler.IndexOf(value.Substring(i + 3, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                                    locResult.Append(value.Substring(j - 1, 4))
                                    locResult.Append("-")
                                    j += 4
                                    Continue While
                                End If
                            End If
                        End If
                        If SesliHarfler.IndexOf(value.Substring(i + 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                            locResult.Append(value.Substring(j - 1, 2))
                            locResult.Append("-")
                            j += 2
                            Continue While
                        End If
                    End If
                    ' Two consonants in a row cut up to 4 characters; Math.Min keeps Substring
                    ' inside the string, though j still moves by 4.
                    If SessizHarfler.IndexOf(value.Substring(i, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                        locResult.Append(value.Substring(j - 1, Math.Min(4, value.Length - j + 1)))
                        locResult.Append("-")
                        j += 4
                        Continue While
                    End If
                End If
                ' A vowel then a consonant: VCCV cuts 2, VCCC cuts 3, and VCV cuts 1.
                If SesliHarfler.IndexOf(value.Substring(i - 1, 1), 0, StringComparison.Ordinal) + 1 > 0 AndAlso
                   SessizHarfler.IndexOf(value.Substring(i, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                    If SessizHarfler.IndexOf(value.Substring(i + 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                        If SesliHarfler.IndexOf(value.Substring(i + 2, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                            locResult.Append(value.Substring(j - 1, 2))
                            locResult.Append("-")
                            j += 2
                            Continue While
                        ElseIf SessizHarfler.IndexOf(value.Substring(i + 2, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                            locResult.Append(value.Substring(j - 1, 3))
                            locResult.Append("-")
                            j += 3
                            Continue While
                        End If
                    End If
                    If SesliHarfler.IndexOf(value.Substring(i + 1, 1), 0, StringComparison.Ordinal) + 1 > 0 Then
                        locResult.Append(value.Substring(j - 1, 1))
                        locResult.Append("-")
                        j += 1
                        Continue While
                    End If
                End If
            Next
            ' Reached when no position from j onward fires a rule, such as when j has passed the
            ' end.
            Exit While
        End While

        ' "kalem " yields "ka-lem ", which becomes "ka-lem-", and then the pieces "ka", "lem" and
        ' an empty one, giving "ka lem"; repeated pieces are kept once, in first-seen order.
        For Each hece As String In locResult.ToString.Replace(" ", "-").Replace("--", "-").Split(CType("-", Char()))
            If hece.NotEmpty AndAlso Not hecelerListe.Contains(hece) Then hecelerListe.Add(hece)
        Next
        Return Util.ListToString(hecelerListe, " ")
    End Function

#End Region

End Class
