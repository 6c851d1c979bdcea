// Stand-in for the Lucene.Net 3.0 API (Analyzer, Directory, Document, Field, IndexWriter, IndexSearcher,
// QueryParser, Query, ScoreDoc, Version) with only the members Utility's LuceneEngine calls. Each call is
// handed to Lucene.Net 4.8, so indexing and search really happen on disk.
extern alias L48;
using System;
using System.Collections.Generic;
using N = L48::Lucene.Net;
using V48 = L48::Lucene.Net.Util.LuceneVersion;

namespace Lucene.Net.Util
{
    public enum Version { LUCENE_30 }
}

namespace Lucene.Net.Analysis
{
    public abstract class Analyzer
    {
        internal abstract N.Analysis.Analyzer Inner { get; }
    }

    /// <summary>Splits text on white space only; no lowercasing.</summary>
    public class WhitespaceAnalyzer : Analyzer
    {
        private readonly N.Analysis.Analyzer _inner = new N.Analysis.Core.WhitespaceAnalyzer(V48.LUCENE_48);
        internal override N.Analysis.Analyzer Inner { get { return _inner; } }
    }
}

namespace Lucene.Net.Store
{
    public abstract class Directory
    {
        internal abstract N.Store.Directory Inner { get; }
    }

    public class FSDirectory : Directory
    {
        private readonly N.Store.FSDirectory _inner;
        private FSDirectory(string path) { _inner = N.Store.FSDirectory.Open(path); }
        internal override N.Store.Directory Inner { get { return _inner; } }

        public static FSDirectory Open(string path) { return new FSDirectory(path); }
    }
}

namespace Lucene.Net.Documents
{
    public class Field
    {
        public enum Store { YES, NO }
        public enum Index { NO, ANALYZED, NOT_ANALYZED }

        public string Name { get; private set; }
        public string Value { get; private set; }
        private readonly Store _store;
        private readonly Index _index;

        public Field(string name, string value, Store store, Index index)
        {
            if (name == null) throw new ArgumentNullException("name");
            if (value == null) throw new ArgumentNullException("value");
            // Unlike Lucene.Net 3.0, whose constructor throws ArgumentException for Store.NO with
            // Index.NO, such a field is accepted here. The ArgumentException comes later, from the
            // Lucene.Net 4.8 Field built in ToLucene, so it is thrown at AddDocument.
            Name = name; Value = value; _store = store; _index = index;
        }

        internal N.Documents.Field ToLucene()
        {
            var type = new N.Documents.FieldType
            {
                IsStored = _store == Store.YES,
                IsIndexed = _index != Index.NO,
                IsTokenized = _index == Index.ANALYZED
            };
            return new N.Documents.Field(Name, Value, type);
        }
    }

    public class Document
    {
        private readonly List<Field> _fields = new List<Field>();

        public void Add(Field field) { _fields.Add(field); }

        /// <summary>The value of the first field with this name, or null.</summary>
        public string Get(string name)
        {
            foreach (var f in _fields) if (f.Name == name) return f.Value;
            return null;
        }

        internal N.Documents.Document ToLucene()
        {
            var doc = new N.Documents.Document();
            foreach (var f in _fields) doc.Add(f.ToLucene());
            return doc;
        }

        internal static Document FromLucene(N.Documents.Document doc)
        {
            var result = new Document();
            foreach (var f in doc.Fields)
                if (f.GetStringValue() != null)
                    result.Add(new Field(f.Name, f.GetStringValue(), Field.Store.YES, Field.Index.NO));
            return result;
        }
    }
}

namespace Lucene.Net.Index
{
    using Lucene.Net.Analysis;
    using Lucene.Net.Documents;
    using Lucene.Net.Store;

    public class IndexWriter : IDisposable
    {
        public sealed class MaxFieldLength
        {
            private MaxFieldLength() { }
            public static readonly MaxFieldLength UNLIMITED = new MaxFieldLength();
        }

        private readonly N.Index.IndexWriter _inner;

        /// <summary>Opens the index in the directory: a new, empty one when create is true, else the one there (created when there is none).</summary>
        public IndexWriter(Directory d, Analyzer a, bool create, MaxFieldLength mfl)
        {
            // Unlike Lucene.Net 3.0, where create false on a directory holding no index throws,
            // here CREATE_OR_APPEND opens a fresh index. The MaxFieldLength argument is ignored,
            // which matches UNLIMITED, the only value it can take.
            var config = new N.Index.IndexWriterConfig(V48.LUCENE_48, a.Inner) { OpenMode = create ? N.Index.OpenMode.CREATE : N.Index.OpenMode.CREATE_OR_APPEND };
            _inner = new N.Index.IndexWriter(d.Inner, config);
        }

        public void AddDocument(Document doc) { _inner.AddDocument(doc.ToLucene()); }

        /// <summary>Merges the index down to one segment.</summary>
        public void Optimize() { _inner.ForceMerge(1); }

        public void Commit() { _inner.Commit(); }

        public void Dispose() { _inner.Dispose(); }
    }
}

namespace Lucene.Net.Search
{
    using Lucene.Net.Documents;
    using Lucene.Net.Store;

    public class Query
    {
        internal readonly N.Search.Query Inner;
        internal Query(N.Search.Query inner) { Inner = inner; }
        public override string ToString() { return Inner.ToString(); }
    }

    public class ScoreDoc
    {
        public int Doc { get; private set; }
        public float Score { get; private set; }
        internal ScoreDoc(int doc, float score) { Doc = doc; Score = score; }
    }

    public class TopDocs
    {
        public int TotalHits { get; private set; }
        public ScoreDoc[] ScoreDocs { get; private set; }
        internal TopDocs(int totalHits, ScoreDoc[] scoreDocs) { TotalHits = totalHits; ScoreDocs = scoreDocs; }
    }

    public class IndexSearcher : IDisposable
    {
        private readonly N.Index.DirectoryReader _reader;
        private readonly N.Search.IndexSearcher _inner;

        /// <summary>Opens the index as it is on disk now. Readers are always read-only here.</summary>
        public IndexSearcher(Directory d, bool readOnly)
        {
            _reader = N.Index.DirectoryReader.Open(d.Inner);
            _inner = new N.Search.IndexSearcher(_reader);
        }

        /// <summary>The best n hits, best score first.</summary>
        public TopDocs Search(Query query, int n)
        {
            var top = _inner.Search(query.Inner, n);
            var docs = new ScoreDoc[top.ScoreDocs.Length];
            for (int i = 0; i < docs.Length; i++) docs[i] = new ScoreDoc(top.ScoreDocs[i].Doc, top.ScoreDocs[i].Score);
            return new TopDocs(top.TotalHits, docs);
        }

        public Document Doc(int i) { return Document.FromLucene(_inner.Doc(i)); }

        public void Dispose() { _reader.Dispose(); }
    }
}

namespace Lucene.Net.QueryParsers
{
    using Lucene.Net.Analysis;
    using Lucene.Net.Search;

    public class QueryParser
    {
        private readonly L48::Lucene.Net.QueryParsers.Classic.QueryParser _inner;

        public QueryParser(Lucene.Net.Util.Version matchVersion, string field, Analyzer a)
        {
            // The matchVersion argument is ignored, and parsing always follows the 4.8 rules,
            // unlike Lucene.Net 3.0, where it selects the parser's behaviour.
            _inner = new L48::Lucene.Net.QueryParsers.Classic.QueryParser(V48.LUCENE_48, field, a.Inner);
        }

        /// <summary>
        /// A malformed query throws the Lucene.Net 4.8 classic ParseException here, not the 3.0
        /// Lucene.Net.QueryParsers.ParseException a 3.0 caller would expect.
        /// </summary>
        public Query Parse(string query) { return new Query(_inner.Parse(query)); }
    }
}
