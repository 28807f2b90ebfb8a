// The data layer's serialization (Galtarix.CEBPM.DataLayer.Implementation.Serialization): the
// destination model is kept in the rows as protobuf-net data (contracts on the model classes).
using System;
using System.IO;
using ProtoBuf.Meta;

namespace Galtarix.CEBPM.DataLayer.Implementation.Serialization
{
    public static class ProtobufSerializer<T>
    {
        public static void Serialize(T obj, Stream stream) => RuntimeTypeModel.Default.Serialize(stream, obj);

        public static T Deserialize(Stream stream) => (T)RuntimeTypeModel.Default.Deserialize(stream, null, typeof(T));
    }

    /// <summary>
    /// Registers the surrogates of framework types that the model holds: System.Drawing.Size goes
    /// as its width and height.
    /// </summary>
    public static class SizeSurrogate
    {
        private static readonly object Sync = new object();
        private static bool _registered;

        public static void RegisterSurrogate()
        {
            lock (Sync)
            {
                if (_registered)
                    return;
                RuntimeTypeModel.Default.Add(typeof(System.Drawing.Size), false).SetSurrogate(typeof(SizeData));
                _registered = true;
            }
        }

        [ProtoBuf.ProtoContract]
        public struct SizeData
        {
            [ProtoBuf.ProtoMember(1)]
            public int Width;

            [ProtoBuf.ProtoMember(2)]
            public int Height;

            public static implicit operator System.Drawing.Size(SizeData size) => new System.Drawing.Size(size.Width, size.Height);

            public static implicit operator SizeData(System.Drawing.Size size) => new SizeData { Width = size.Width, Height = size.Height };
        }
    }

    /// <summary>
    /// Memory streams for serialization.
    /// </summary>
    public sealed class MemoryStreamPool
    {
        public static MemoryStreamPool Instance { get; } = new MemoryStreamPool();

        public MemoryStream GetStream() => new MemoryStream();
    }
}
