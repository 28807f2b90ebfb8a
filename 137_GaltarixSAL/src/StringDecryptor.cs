using System;

namespace Galtarix.SAL
{
	/// <summary>
	/// Decodes strings that are stored encoded in the assembly.
	/// </summary>
	static class StringDecryptor
	{
		internal static String Decrypt(String s)
		{
			// ca2 is the same array as ca, so the decoding happens in place; each character is
			// shifted down by a fixed offset.
			System.Char[] ca = s.ToCharArray();
			System.Char[] ca2 = ca;
			for (int i = ca.Length; i > 0; )
			{
				ca[--i] = (Char)(ca2[i] - 5225);
			}
			// Interned so that repeated decodes of the same literal share one instance.
			return String.Intern(new String(ca));
		}
	}
}
