/*
 * Result row that adds a sentiment score and an entity type.
 */
using Galtarix.Locator.Core.ViewModels;

namespace Galtarix.Locator.NamedEntity
{
	public class NamedEntityResultItem : ResultItem
	{
		public double Sentiment { get; set; }

		public string EntityType { get; set; }
	}
}
