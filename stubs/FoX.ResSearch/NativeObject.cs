// Stand-in for the engine's native allocation: a native object is a block of unmanaged memory whose first field
// holds a GC handle of the managed state behind it.
using System;
using System.Runtime.InteropServices;

namespace FoX
{
    internal static unsafe class NativeObject
    {
        internal static T* New<T>(object state) where T : unmanaged
        {
            T* item = (T*)Marshal.AllocHGlobal(sizeof(T));
            *item = default(T);
            *(IntPtr*)item = GCHandle.ToIntPtr(GCHandle.Alloc(state));
            return item;
        }

        internal static object State(IntPtr handle)
        {
            return GCHandle.FromIntPtr(handle).Target;
        }

        internal static void Delete<T>(T* item) where T : unmanaged
        {
            if (item == null)
                return;
            GCHandle.FromIntPtr(*(IntPtr*)item).Free();
            Marshal.FreeHGlobal((IntPtr)item);
        }
    }
}
