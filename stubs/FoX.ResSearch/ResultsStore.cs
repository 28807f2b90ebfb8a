// Stand-in for the engine's results (FoX::Care2::ResultsStore, ResItem64, EdgeItem): per found record its id, its
// score and the edges that tie query terms to the record's fields.
using System;
using System.Collections.Generic;

namespace FoX.Care2
{
    public struct EdgeItem
    {
        public ushort Field;
        public ushort Subfield;
        public ushort QueryCount;
        public float QueryWeight;
        public float TargetWeight;
        public float EdgeScore;
        public uint TargetFrequency;
        public byte QueryLength;
        public byte TargetLength;

        internal EdgeItem(ushort field, ushort subfield, ushort queryCount, float queryWeight, byte queryLength, byte targetLength)
        {
            this = default(EdgeItem);
            Field = field;
            Subfield = subfield;
            QueryCount = queryCount;
            QueryWeight = queryWeight;
            QueryLength = queryLength;
            TargetLength = targetLength;
        }
    }

    public struct ResItem64
    {
        public ulong RecordId;
        public float Score;
    }

    public unsafe struct ResultsStore
    {
        internal class Result
        {
            internal ulong RecordId;
            internal float Score;
            internal List<EdgeItem> FieldEdges = new List<EdgeItem>();
            internal List<EdgeItem> WordEdges = new List<EdgeItem>();
        }

        private IntPtr _results;

        internal static ResultsStore* Create(List<Result> results)
        {
            return NativeObject.New<ResultsStore>(results);
        }

        public static void Release(ResultsStore* store)
        {
            NativeObject.Delete(store);
        }

        private List<Result> Results
        {
            get { return (List<Result>)NativeObject.State(_results); }
        }

        public uint GetResultsCount()
        {
            return (uint)Results.Count;
        }

        public ResItem64 GetResult(uint index)
        {
            Result result = Results[(int)index];
            return new ResItem64 { RecordId = result.RecordId, Score = result.Score };
        }

        public uint GetFieldEdgesCount(uint index)
        {
            return (uint)Results[(int)index].FieldEdges.Count;
        }

        public EdgeItem GetFieldEdge(uint index, uint edge)
        {
            return Results[(int)index].FieldEdges[(int)edge];
        }

        public uint GetWordEdgesCount(uint index)
        {
            return (uint)Results[(int)index].WordEdges.Count;
        }

        public EdgeItem GetWordEdge(uint index, uint edge)
        {
            return Results[(int)index].WordEdges[(int)edge];
        }
    }
}
