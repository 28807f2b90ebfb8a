/*
 * Immutable value type holding one edge's field identifiers, query count, three float weights and
 * scores, target frequency and two lengths. The constructor copies each argument into its field,
 * and each read-only property returns one field unchanged.
 */
namespace Galtarix.Care2 {
    public struct EdgeItem {
        private ushort m_field;
        private ushort m_subfield;
        private ushort m_qrycnt;
        private float m_queryWeight;
        private float m_targetWeight;
        private float m_edgeScore;
        private uint m_targetFreq;
        /// <summary>
        /// Both lengths are bytes, so they range from 0 to 255.
        /// </summary>
        private byte m_qlen;
        private byte m_plen;

        public EdgeItem(ushort @field, ushort subfield, ushort qrycnt, float queryWeight, float targetWeight, 
               float edgeScore, uint targetFreq, byte qlen, byte plen) {
            this.m_field = field;
            this.m_subfield = subfield;
            this.m_qrycnt = qrycnt;
            this.m_queryWeight = queryWeight;
            this.m_targetWeight = targetWeight;
            this.m_edgeScore = edgeScore;
            this.m_targetFreq = targetFreq;
            this.m_qlen = qlen;
            this.m_plen = plen;
        }
        
        public ushort Field { get { return m_field; } }
        public ushort Subfield { get { return m_subfield; } }
        public ushort Qrycnt { get { return m_qrycnt; } }
        public float QueryWeight { get { return m_queryWeight; } }
        public float TargetWeight { get { return m_targetWeight; } }
        public float EdgeScore { get { return m_edgeScore; } }
        public uint TargetFreq { get { return m_targetFreq; } }
        /// <summary>
        /// QueryLen returns the value passed as qlen.
        /// </summary>
        public byte QueryLen { get { return m_qlen; } }
        /// <summary>
        /// TargetLen returns the value passed as plen, not a field named after the target.
        /// </summary>
        public byte TargetLen { get { return m_plen; } }
    }
}
