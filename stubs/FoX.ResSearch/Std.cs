// Stand-in for the native C++ library types that the engine's interface passes: std.wstring is a wide string (the
// engine's text argument), the others are containers that the wrapper's imports name but that the stand-in
// does not hand out.
using System;
using System.Runtime.InteropServices;

namespace std
{
    public unsafe struct wstring
    {
        private char* _chars;
        private ulong _length;
        private ulong _capacity;

        public void reserve(ulong count)
        {
            if (count <= _capacity)
                return;
            _chars = (char*)(_chars == null ? Marshal.AllocHGlobal((IntPtr)(long)(count * 2)) : Marshal.ReAllocHGlobal((IntPtr)_chars, (IntPtr)(long)(count * 2)));
            _capacity = count;
        }

        public void append(ulong count, char c)
        {
            if (_length + count > _capacity)
                reserve(Math.Max(_length + count, _capacity * 2));
            for (ulong i = 0; i < count; i++)
                _chars[_length++] = c;
        }

        public override string ToString()
        {
            return _chars == null ? string.Empty : new string(_chars, 0, (int)_length);
        }

        public void clear()
        {
            if (_chars != null)
                Marshal.FreeHGlobal((IntPtr)_chars);
            this = default(wstring);
        }
    }

    public struct ch { private IntPtr _first; }

    public struct ci { private IntPtr _first; }

    public struct OpaqueBlockF { private IntPtr _item; }
}

namespace a
{
    /// <summary>A path buffer of 260 wide characters.</summary>
    [StructLayout(LayoutKind.Sequential, Size = 520)]
    public struct jb { }
}
