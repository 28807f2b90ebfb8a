// Stand-in for the native document engine: its class factory. Under Mono, `new XClass()` of an engine class (a
// ComImport class of the wrapper libraries) calls CoCreateInstance in ole32, which stubs/ole32 (libole32.so) answers
// by calling CreateInstance here: the stand-in of that CLSID is created and handed back as a COM interface, through
// which Mono then calls it. The engine's image (Galtarix.Cascade.Image's CscImageComClass) is the image stand-in's
// CscImageClass.
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Engine
{
    public static class EngineFactory
    {
        private const int NoInterface = unchecked((int)0x80004002);

        /// <summary>The stand-in of an engine class, or null where the engine has no such creatable class.</summary>
        public static object Create(Guid clsid)
        {
            string typeName;
            if (clsid == typeof(Galtarix.Cascade.Image.CscImageComClass).GUID) return new Galtarix.Cascade.Image.CscImageClass();
            if (!EngineClasses.ByClsid.TryGetValue(clsid, out typeName)) return null;
            return Activator.CreateInstance(typeof(EngineFactory).Assembly.GetType(typeName, true));
        }

        /// <summary>Called by libole32.so's CoCreateInstance: the asked interface of a new stand-in of the class, or
        /// IntPtr.Zero where the class is not one of the engine's.</summary>
        public static IntPtr CreateInstance(string clsid, string iid)
        {
            object standIn = Create(new Guid(clsid));
            if (standIn == null) return IntPtr.Zero;
            IntPtr unknown = Marshal.GetIUnknownForObject(standIn);
            // Mono registers an object for finalization when it makes its COM interface (CCW), and frees that
            // interface when it finalizes the object. When an application domain unloads, Mono finalizes every
            // object of it, in no set order: the program's wrapper (held in a static, for example) could then
            // release the interface after it was freed, which crashed the process. Without that finalization the
            // interface stays valid until the wrapper lets it go (its small native record is not reclaimed).
            GC.SuppressFinalize(standIn);
            Guid interfaceId = new Guid(iid);
            IntPtr result;
            int hr = Marshal.QueryInterface(unknown, ref interfaceId, out result);
            Marshal.Release(unknown);
            if (hr == NoInterface) return IntPtr.Zero;
            Marshal.ThrowExceptionForHR(hr);
            return result;
        }
    }
}
