/*
 * Shows named entity locator results in the dialog, shaped by the extraction mode chosen on the
 * General tab. GetColumns and GetResults each look up that tab among Tabs by exact type and add
 * nothing when it is missing. In the number-and-confidence mode, results come from the base class
 * with a mentions tooltip added. In the table model mode, one item is built per table row, with
 * its fields taken from the cells whose global column id matches the mapped ids. Any other mode
 * throws ArgumentOutOfRangeException.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using Galtarix.Transformation.UI.Core;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.NamedEntityLocator;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Locator.Core.ViewModels;
using Galtarix.Locator.NamedEntity.Properties;

namespace Galtarix.Locator.NamedEntity
{
	public partial class NamedEntityViewModel : AbstractLocatorDialogViewModel
	{
		/// <summary>
		/// Follows the selected tab, giving 1160 while the General tab is selected.
		/// </summary>
		public override int HelpId => SelectedTab.TopicId;

		public override void Locate()
		{
			// Nothing runs when no document is loaded.
			if (XDocument != null)
				Class.Locate(XDocument, Locator.Index);
		}

		public override ObservableCollection<ColumnDescriptor> GetColumns()
		{
			var columns = base.GetColumns();

			// The comparison is on the exact type, so a subclass of GeneralTabViewModel would not
			// match.
			var settingsViewModel = Tabs
				.Where(tab => tab.GetType() == typeof(GeneralTabViewModel))
				.Cast<GeneralTabViewModel>()
				.FirstOrDefault();

			if (settingsViewModel is null)
				return columns;

			switch (settingsViewModel.ExtractionMode)
			{
				case CscLocNamedEntityExtractionMode.NamedEntityNumberAndNumberConfidence:
					break;
				case CscLocNamedEntityExtractionMode.NamedEntityTableModel:
					// A negative id means no column is mapped, so the matching standard column is
					// hidden.
					if (settingsViewModel.SelectedTextColumnId < 0)
					{
						var column = columns.FirstOrDefault(o => o.PropertyName == nameof(ResultItem.Text));
						columns.Remove(column);
					}

					if (settingsViewModel.SelectedConfidenceColumnId < 0)
					{
						var column = columns.FirstOrDefault(o => o.PropertyName == nameof(ResultItem.Confidence));
						columns.Remove(column);
					}

					// Extra columns appear only when mapped; for example, id 3 adds the entity
					// type column, while -1 leaves it out.
					if (settingsViewModel.SelectedEntityTypeColumnId >= 0)
					{
						columns.Add(new ColumnDescriptor
						{
							DisplayName = NamedEntity_lng.EntityTypeColumn,
							PropertyName = nameof(NamedEntityResultItem.EntityType),
						});
					}

					if (settingsViewModel.SelectedSentimentColumnId >= 0)
					{
						// Format P shows the value as a percentage, so 0.25 appears as about 25 %.
						columns.Add(new ColumnDescriptor
						{
							DisplayName = NamedEntity_lng.SentimentColumn,
							PropertyName = nameof(NamedEntityResultItem.Sentiment),
							Format = "P",
						});
					}

					break;
				default:
					throw new ArgumentOutOfRangeException();
			}

			return columns;
		}

		/// <summary>
		/// As an iterator, this runs only when enumerated, and it ends early when there is no
		/// General tab or no locator field.
		/// </summary>
		public override IEnumerable<ResultItem> GetResults()
		{
			var settingsViewModel = Tabs
				.Where(tab => tab.GetType() == typeof(GeneralTabViewModel))
				.Cast<GeneralTabViewModel>()
				.FirstOrDefault();

			if (settingsViewModel is null)
				yield break;

			var locatorField = GetLocatorField();
			if (locatorField is null)
				yield break;

			switch (settingsViewModel.ExtractionMode)
			{
				case CscLocNamedEntityExtractionMode.NamedEntityNumberAndNumberConfidence:
					foreach (var result in base.GetResults())
					{
						result.ToolTip = GetMentionsToolTip(XDocument, result.Text);

						yield return result;
					}
					break;
				case CscLocNamedEntityExtractionMode.NamedEntityTableModel:
					// Every alternative is counted, with or without a table, so AlternativeIndex
					// matches the alternative's position in the list.
					var alternativeIndex = 0;
					foreach (var alternative in locatorField.Alternatives.AsEnumerable())
					{
						if (alternative.Table is null)
						{
							alternativeIndex++;
							continue;
						}

						// Row numbers restart at 0 for each alternative's table.
						var rowIndex = 0;
						foreach (var row in alternative.Table.Rows.AsEnumerable())
						{
							var result = new NamedEntityResultItem
							{
								PageIndex = alternative.Table.StartPage,
								LocatorIndex = locatorField.Index,
								AlternativeIndex = alternativeIndex,
								RowIndex = rowIndex++,
								ToolTip = GetMentionsToolTip(row.Tag),
								ViewerViewMode = ViewerViewMode.Value,
							};

							// Each cell is tested against all four mapped ids, so one cell can
							// fill several fields, and a later cell with the same id overwrites an
							// earlier one.
							foreach (var cell in row.Cells.AsEnumerable())
							{
								if (settingsViewModel.SelectedTextColumnId >= 0 &&
									cell.GCID == settingsViewModel.SelectedTextColumnId)
								{
									result.Text = cell.Text;
								}

								if (settingsViewModel.SelectedConfidenceColumnId >= 0 &&
									cell.GCID == settingsViewModel.SelectedConfidenceColumnId)
								{
									// The confidence keeps its default if the cell text is not an
									// invariant-culture number, for example "0,5".
									if (double.TryParse(
										cell.Text,
										NumberStyles.Float | NumberStyles.AllowThousands,
										CultureInfo.InvariantCulture,
										out var confidence))
										result.Confidence = confidence;
								}

								if (settingsViewModel.SelectedEntityTypeColumnId >= 0 &&
									cell.GCID == settingsViewModel.SelectedEntityTypeColumnId)
								{
									result.EntityType = cell.Text;
								}

								if (settingsViewModel.SelectedSentimentColumnId >= 0 &&
									cell.GCID == settingsViewModel.SelectedSentimentColumnId)
								{
									// This is parsed the same way as confidence: "0.25" gives
									// 0.25, "1,000" gives 1000, and any other text leaves
									// Sentiment at 0.
									if (double.TryParse(
										cell.Text,
										NumberStyles.Float | NumberStyles.AllowThousands,
										CultureInfo.InvariantCulture,
										out var sentiment))
										result.Sentiment = sentiment;
								}
							}

							yield return result;
						}

						alternativeIndex++;
					}
					break;
				default:
					throw new ArgumentOutOfRangeException();
			}
		}

		private static string GetMentionsToolTip(CscXDocument document, string value)
		{
			var count = GetMentionsCount(document, value);
			return GetMentionsToolTip(count);
		}

		/// <summary>
		/// Scans in order for the first named entity whose text equals the value exactly, case
		/// sensitive, and returns its mention count, or 0 when none matches.
		/// </summary>
		private static int GetMentionsCount(CscXDocument document, string value)
		{
			var totalNamedEntities = document.Nlp.NamedEntities.Count;
			for (var i = 0; i < totalNamedEntities; i++)
			{
				var namedEntity = document.Nlp.NamedEntities[i];
				if (namedEntity.Text == value)
				{
					return namedEntity.Mentions.Count;
				}
			}

			return 0;
		}

		/// <summary>
		/// Counts above 1 use the plural text, while 0 and 1 both use the singular one, with the
		/// count filled into the format.
		/// </summary>
		private static string GetMentionsToolTip(int count)
		{
			var format = count > 1
				? NamedEntity_lng.MultipleMentionsFoundToolTip
				: NamedEntity_lng.SingleMentionFoundToolTip;

			return string.Format(format, count);
		}
	}
}
