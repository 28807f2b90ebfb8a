// The parts of the wrapper's Module1 that were native code inside the mixed assembly: the wide-string helpers and
// the engine library handles.

internal partial class Module1
{
    /// <summary>
    /// The engine is the managed stand-in (stubs/FoX.ResSearch), loaded by the runtime with this assembly: no native
    /// library is loaded, and the handles stay empty.
    /// </summary>
    internal static unsafe HINSTANCE__* m_hFoxBaseX64;
    internal static unsafe HINSTANCE__* m_hFoxResSearch2;

    internal static void Load_FoxBase_DLL()
    {
    }

    internal static void Load_RecSearch_DLL()
    {
    }

    internal static unsafe void ReserveCareString(std.wstring* target, ulong count)
    {
        target->reserve(count);
    }

    internal static unsafe void AppendToCareString(std.wstring* target, ulong count, char c)
    {
        target->append(count, c);
    }
}
