/*
 * Extension helpers on int that set or clear the bits of a flag mask; both public entry points
 * delegate to the three-argument Set.
 */
#region

#endregion

namespace Galtarix.ProjectBuilder.UserControls
{
	internal static class BitExtensions
	{
		public static int Set(this int value, int flag)
		{
			return value.Set(flag, true);
		}

		public static int Reset(this int value, int flag, bool state)
		{
			return value.Set(flag, false);
		}

		public static int Set(this int value, int flag, bool state)
		{
			return state ? value | flag : value & ~flag;
		}
	}
}
