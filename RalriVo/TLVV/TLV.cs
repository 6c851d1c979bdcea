/*
 * One node of a tag tree: a tag number, a value buffer, and children keyed by tag, each holding
 * its parent. SearchTAG finds a tag anywhere below a node.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace RalriVo.TLVV
{
    internal class TLV
    {
        private int _TAG;
        private byte[] _Data;
        private int _DataLen;
        private TLV _Parent;

        public TLV(TLV parent)
        {
            Childs = new Dictionary<int, TLV>();
            _Parent = parent;
        }
        /// <summary>
        /// Registers itself in the parent's Childs under nTAG, replacing any sibling with that tag.
        /// The one-argument constructor does not register the node, so ParseTLV can add it once its
        /// tag is known.
        /// </summary>
        public TLV(int nTAG, byte[] bData, int nLength, TLV parent)
            : this(parent)
        {
            _TAG = nTAG;
            SetData(bData, nLength);
            if (_Parent != null) _Parent.Childs[nTAG] = this;
        }
        ~TLV()
        {
            _Parent = null;
            Childs.Clear();
        }
        public Dictionary<int, TLV> Childs { get; set; }
        public int TAG { get { return _TAG; } set { _TAG = value; } }
        public byte[] Data { get { return _Data; } }
        public int DataLen { get { return _DataLen; } }
        public TLV Parent { get { return _Parent; } }

        internal TLV AddChild(int nTAG, byte[] bData, int nLength)
        {
            return CreateChild(nTAG, bData, nLength);
        }
        internal TLV CreateChild(int nTAG, byte[] bData, int nLength)
        {
            return new TLV(nTAG, bData, nLength, this);
        }
        internal void SetData(byte[] bData, int nLength)
        {
            SetData(bData, 0, nLength);
        }
        /// <summary>
        /// Allocates exactly nLength bytes and copies whatever the source has from nStartIx,
        /// leaving the rest zero. A null source leaves Data null while DataLen still reports
        /// nLength.
        /// </summary>
        internal void SetData(byte[] bData, int nStartIx, int nLength)
        {
            if (bData != null)
            {
                _Data = new byte[nLength];
                Array.Copy(bData, nStartIx, _Data, 0, Math.Min(nLength, bData.Length - nStartIx));
            }
            else
                _Data = null;
            _DataLen = nLength;
        }
        /// <summary>
        /// Checks the direct children first, then searches each child's subtree in dictionary
        /// order; returns the first hit, or null.
        /// </summary>
        internal TLV SearchTAG(int nTAG)
        {
            if (Childs.ContainsKey(nTAG))
                return Childs[nTAG];
            TLV retTLV = null;
            foreach (var kv in Childs)
            {
                retTLV = kv.Value.SearchTAG(nTAG);
                if (retTLV != null) return retTLV;
            }
            return retTLV;
        }
    }
}
