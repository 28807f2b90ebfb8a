using Galtarix.CEBPM.DataLayer.Api;
using System;
using System.Reflection.Emit;

namespace Galtarix.TaldeRo.CaptureDataMigration
{
    /// <summary>
    /// This class contain methods to call size of any data
    /// </summary>
    internal static class SizeCalc
    {
        /// <summary>
        ///返回当前进程中指针的字节大小
        /// </summary>
        public static long SizeOfThis()
        {
            // Pointer size for the running process: 4 in a 32-bit process, 8 in a 64-bit one.
            return IntPtr.Size;
        }

        /// <summary>
        /// Вычисляет размер объекта <typeparamref name="T"/> в байтах.
        /// </summary>
        /// <param name="value">Вычисляемый объект.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf<T>(in T value) where T : struct => SizeCalcCache<T>.SizeOf;
        /// <summary>
        /// Вычисляет размер строки <paramref name="value"/> в байтах.
        /// </summary>
        /// <param name="value">Вычисляемая строка.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(string value)
        {
            // This is an estimate: a fixed 20 bytes of overhead plus one byte per character, so
            // "abc" gives 23; null gives 0.
            return value == null? default : 20 + value.Length;
        }

        /// <summary>
        /// Вычисляет размер массива байт <paramref name="array"/> в байтах.
        /// </summary>
        /// <param name="array">Вычисляемый массив.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(byte[] array)
        {
            // A null array and an empty one both count as the 12-byte overhead alone; 100 bytes
            // give 112.
            return array == null || array.Length == 0
                ? 12
                :12 + array.Length;
        }
        
        /// <summary>
        /// Вычисляет размер значения <paramref name="value"/> типа <typeparamref name="T"/> в байтах.
        /// </summary>
        /// <param name="value">Вычисляемое значение.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf<T>(T? value) where T: struct
        {
            if (!value.HasValue)
            {
                // A missing value adds nothing to the estimate.
                return 0;
            }

            var t = value.Value;
            return SizeOf(in t);
        }
        
        /// <summary>
        /// Вычисляет размер значения <paramref name="value"/> типа <see cref="DateTime"/> в байтах.
        /// </summary>
        /// <param name="value">Вычисляемое значение.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(DateTime? value)
        {
            return value.HasValue ? SizeOf(value.Value) : default;
        }
        
        /// <summary>
        /// Вычисляет размер значения <paramref name="value"/> типа <see cref="DateTime"/> в байтах.
        /// </summary>
        /// <param name="value">Вычисляемое значение.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(DateTime value)
        {
            // A DateTime is counted as an 8-byte ulong.
            return SizeCalcCache<ulong>.SizeOf;
        }

        /// <summary>
        /// Вычисляет размер идентификатора операции <paramref name="id"/> в байтах.
        /// </summary>
        /// <param name="id">Идентификатор операции, для которой выполнятеся вычесление.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(InternalId id)
        {
            var value = id.Value;
            return SizeOf(in value);
        }
        
        /// <summary>
        /// Вычисляет размер идентификатора ресурса <paramref name="id"/> в байтах.
        /// </summary>
        /// <param name="id">Идентификатор, для которого выполнятеся вычесление.</param>
        /// <returns>Размер в байтах.</returns>
        public static long SizeOf(in Guid id)
        {
            // The Guid is counted by its parts, one int, two shorts and eight bytes: 4 + 4 + 8 =
            // 16.
            return SizeCalcCache<int>.SizeOf + 2 * SizeCalcCache<short>.SizeOf + 8 * SizeCalcCache<byte>.SizeOf;
        }

        /// <summary>
        /// Хранит размер для объектов с фиксированным размер, чтобы не вычислять его каждый раз.
        /// </summary>
        /// <typeparam name="T">Тип объекта.</typeparam>
        private static class SizeCalcCache<T>
        {
            /// <summary>
            /// Computed once per T by the static constructor and reused for every later call.
            /// </summary>
            public static readonly long SizeOf;

            static SizeCalcCache()
            {
                var dm = new DynamicMethod("func", typeof(long), Type.EmptyTypes, typeof(SizeCalcCache<T>));
                var il = dm.GetILGenerator();

                // The sizeof opcode gives the size of an unmanaged T; for a reference type it
                // gives the size of a reference.
                il.Emit(OpCodes.Sizeof, typeof(T));
                // sizeof gives an int32; the method returns an int64.
                il.Emit(OpCodes.Conv_I8);
                il.Emit(OpCodes.Ret);

                var func = (Func<long>)dm.CreateDelegate(typeof(Func<long>));
                SizeOf = func();
            }
        }
    }
}
