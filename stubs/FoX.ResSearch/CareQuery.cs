// Stand-in for the engine's query (FoX::CareQuery): its terms, each with weight, string type and target field,
// and its parameters.
using System;
using System.Collections.Generic;
using FoX.Care2;

namespace FoX
{
    public enum eQueryType
    {
        MatchBoth,
        MatchQuery,
        MatchTarget
    }

    public struct RefCounter { private IntPtr _state; }

    public unsafe struct CareQuery
    {
        internal class Term
        {
            internal string Text;
            internal float Weight;
            internal eStrType Type;
            internal ushort Field;
            internal ushort Subfield;
        }

        private IntPtr _terms;
        public QueryParameters Parameters;

        public static CareQuery* Create(eQueryType type)
        {
            CareQuery* query = NativeObject.New<CareQuery>(new List<Term>());
            query->Parameters.MatchingType = type;
            return query;
        }

        public static void Release(CareQuery* query)
        {
            NativeObject.Delete(query);
        }

        internal List<Term> Terms
        {
            get { return (List<Term>)NativeObject.State(_terms); }
        }

        public uint AddQueryCondition(std.wstring* text, float weight, eStrType type, ushort field, ushort subfield)
        {
            Terms.Add(new Term { Text = text->ToString(), Weight = weight, Type = type, Field = field, Subfield = subfield });
            return (uint)Terms.Count - 1;
        }

        public uint GetConditionCount()
        {
            return (uint)Terms.Count;
        }

        public bool TryGetQueryCondition(uint index, std.wstring* text, float* weight, eStrType* type, ushort* field)
        {
            if (index >= Terms.Count)
                return false;
            Term term = Terms[(int)index];
            foreach (char c in term.Text)
                text->append(1, c);
            *weight = term.Weight;
            *type = term.Type;
            *field = term.Field;
            return true;
        }
    }
}
