/*
 * Locates the folder holding a native library, loads and unloads the two native modules as a pair,
 * and reads values straight from the raw bytes of native items.
 */
using System;
using System.Runtime.CompilerServices;


internal partial class Module1
{
	/// <summary>
	/// Falls back to the Release folder beside the last CareServer segment: C:\a\CareServer\b\t.exe
	/// gives C:\a\Release\. Without CareServer in the path, Substring throws.
	/// </summary>
	internal static string FindDLLPath(string sTestPath, string sDllName)
	{
		string text = null;
		string result;
		if (System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sTestPath), sDllName)))
		{
			result = System.IO.Path.GetDirectoryName(sTestPath) + "\\";
		}
		else
		{
			text = sTestPath.Substring(0, sTestPath.LastIndexOf("CareServer"));
			text = System.IO.Path.Combine(text, "Release");
			result = text + "\\";
		}
		return result;
	}

	internal static void Load_DLLs()
	{
		Load_FoxBase_DLL();
		Load_RecSearch_DLL();
	}

	internal static void Unload_DLLs()
	{
		// Frees the modules in reverse of Load_DLLs' order.
		Unload_RecSearch_DLL();
		Unload_FoxBase_DLL();
	}

	internal unsafe static void Unload_RecSearch_DLL()
	{
		if (m_hFoxResSearch2 != null)
		{
			FreeLibrary(m_hFoxResSearch2);
			m_hFoxResSearch2 = null;
		}
	}

	internal unsafe static void Unload_FoxBase_DLL()
	{
		if (m_hFoxBaseX64 != null)
		{
			FreeLibrary(m_hFoxBaseX64);
			m_hFoxBaseX64 = null;
		}
	}

	internal unsafe static ushort ReadEdgeItemKey(FoX.Care2.EdgeItem* i)
	{
		ushort result = *(ushort*)i;
		return result;
	}

	internal unsafe static ulong ReadResultItemValue(FoX.Care2.ResItem64* i)
	{
		ulong result = (ulong)(*(long*)i);
		return result;
	}
}
