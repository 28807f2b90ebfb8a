/*
 * Supplies the table model and column choices for the General tab from a project's table models
 * and global columns. Both lists begin with a default-constructed item as the blank choice, and
 * columns are listed only for an existing, named table model.
 */
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Locator.Core.Models;
using Galtarix.Locator.NamedEntity.Extensions;

namespace Galtarix.Locator.NamedEntity
{
	public class TableLoader : ITableLoader
	{
		private readonly CscTableModels _tableModels;
		private readonly CscGlobalColumns _globalColumns;

		public TableLoader(CscTableModels tableModels, CscGlobalColumns globalColumns)
		{
			_tableModels = tableModels;
			_globalColumns = globalColumns;
		}

		public IEnumerable<StringDataDisplayItem> GetTableModels()
		{
			yield return new StringDataDisplayItem();

			foreach (var model in _tableModels.ToEnumerable())
			{
				yield return new StringDataDisplayItem
				{
					DisplayName = model.Name,
					Value = model.Name,
				};
			}
		}

		public IEnumerable<IntegerDataDisplayItem> GetTableColumns(string tableModelName)
		{
			yield return new IntegerDataDisplayItem();

			// An empty, null or unknown name yields only the blank item.
			if (string.IsNullOrEmpty(tableModelName) || !_tableModels.ItemExists(tableModelName))
				yield break;

			var tableModel = _tableModels.get_ItemByName(tableModelName);

			var totalColumns = tableModel.ModelColumns.Count;
			for (var i = 0; i < totalColumns; i++)
			{
				var modelColumn = tableModel.ModelColumns.get_ItemByIndex(i);
				// Value holds the global column id, the id later matched against cell GCID, and
				// the display name is looked up by that id in the global columns.
				var globalColumnId = (int)modelColumn.GlobalColumnID;

				yield return new IntegerDataDisplayItem
				{
					DisplayName = _globalColumns.get_ItemByID(globalColumnId).DisplayName,
					Value = globalColumnId,
				};
			}
		}
	}
}
