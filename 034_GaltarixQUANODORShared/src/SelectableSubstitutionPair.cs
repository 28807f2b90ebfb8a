using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared
{
	/// <summary>
	/// Pairs a SubstitutionPair with a selection flag.
	/// </summary>
	public class SelectableSubstitutionPair
	{
		public SubstitutionPair Pair;
		public bool IsSelected;
	}
}
