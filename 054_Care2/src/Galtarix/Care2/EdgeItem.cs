/*
 * Holds one edge's scores and counts as an immutable value. The constructor copies its nine
 * arguments into private fields, and each property only returns one of them, so an EdgeItem never
 * changes after it is built. Nothing is checked or computed on the way in or out.
 */
using Microsoft.VisualC;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices.ComTypes;

namespace Galtarix.Care2
{
    /// <summary>
    /// As a struct, a default EdgeItem, or one in a new array, has every field zero, and each copy
    /// is independent of the others.
    /// </summary>
    public struct EdgeItem
    {
        private ushort m_field;
        private ushort m_subfield;
        private ushort m_qrycnt;
        private float m_queryWeight;
        private float m_targetWeight;
        private float m_edgeScore;
        private uint m_targetFreq;
        /// <summary>
        /// Lengths are bytes, 0 to 255, so a caller with a wider value has to cast it first, and an
        /// unchecked cast keeps only the low eight bits (300 becomes 44).
        /// </summary>
        private byte m_qlen;
        private byte m_plen;

        /// <summary>
        /// Arguments are stored exactly as given, so NaN or negative weights pass straight through
        /// to the properties.
        /// </summary>
        public EdgeItem(ushort field, ushort subfield, ushort qrycnt, float queryWeight, float targetWeight, float edgeScore, uint targetFreq, byte qlen, byte plen)
        {
            m_field = field;
            m_subfield = subfield;
            m_qrycnt = qrycnt;
            m_queryWeight = queryWeight;
            m_targetWeight = targetWeight;
            m_edgeScore = edgeScore;
            m_targetFreq = targetFreq;
            m_qlen = qlen;
            m_plen = plen;
        }

        public ushort Field
        {
            get
            {
                ushort result = this.m_field;
                return result;
            }
        }

        public ushort Subfield
        {
            get
            {
                ushort result = m_subfield;
                return result;
            }
        }

        public ushort Qrycnt
        {
            get
            {
                ushort result = this.m_qrycnt;
                return result;
            }
        }

        public float QueryWeight
        {
            get
            {
                float result = m_queryWeight;
                return result;
            }
        }

        public float TargetWeight
        {
            get
            {
                float result = m_targetWeight;
                return result;
            }
        }

        public float EdgeScore
        {
            get
            {
                float result = m_edgeScore;
                return result;
            }
        }

        public uint TargetFreq
        {
            get
            {
                uint result = m_targetFreq;
                return result;
            }
        }

        public byte QueryLen
        {
            get
            {
                byte result = m_qlen;
                return result;
            }
        }

        /// <summary>
        /// Backed by m_plen, the second of the two byte lengths passed to the constructor.
        /// </summary>
        public byte TargetLen
        {
            get
            {
                byte result = m_plen;
                return result;
            }
        }

    }
}
