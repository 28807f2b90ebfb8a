using System.Runtime.InteropServices;

namespace std
{
    /// <summary>
    /// A native std::wstring as the C++ callers hand it over (MSVC x64 layout): up to 7
    /// characters in the buffer itself, a longer text behind the pointer.
    /// </summary>
    [StructLayout(LayoutKind.Explicit, Size = 32)]
    public unsafe struct wstring
    {
        [FieldOffset(0)] public fixed char _Buf[8];
        [FieldOffset(0)] public char* _Ptr;
        [FieldOffset(16)] public ulong _Mysize;
        [FieldOffset(24)] public ulong _Myres;
    }
}

internal static class Module1
{
    /// <summary>
    /// The managed string of a native std::wstring.
    /// </summary>
    internal static unsafe string ToManagedString(std.wstring* text)
    {
        char* chars = text->_Myres < 8 ? text->_Buf : text->_Ptr;
        return new string(chars, 0, (int)text->_Mysize);
    }
}
