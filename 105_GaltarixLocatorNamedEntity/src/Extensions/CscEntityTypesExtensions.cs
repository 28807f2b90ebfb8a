/*
 * Turns a CscEntityTypes collection into a lazy sequence of strings read by index, and yields
 * nothing for null.
 */
using System.Collections.Generic;
using Galtarix.Cascade.NamedEntityLocator;

namespace Galtarix.Locator.NamedEntity.Extensions
{
	public static class CscEntityTypesExtensions
	{
		public static IEnumerable<string> ToEnumerable(this CscEntityTypes entityTypes)
		{
			if (entityTypes is null)
				yield break;

			var count = entityTypes.Count;
			for (var i = 0; i < count; i++)
			{
				yield return entityTypes[i];
			}
		}
	}
}
