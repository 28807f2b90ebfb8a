/*
 * Backs the General settings tab of the named entity locator, reading and writing most settings
 * straight through the ICscNamedEntityLocator held in LocatorMethod rather than keeping copies in
 * fields. The constructor fills the pick lists from an ITableLoader and from the locator's entity
 * types, and derives the sentiment filter mode from the stored range. Each of the three commands
 * is built on the first read of its ICommand property and receives this view model. TableColumns
 * is filled only once here, for the table model selected at construction.
 */
using System;
using System.Collections.ObjectModel;
using System.Linq.Expressions;
using System.ComponentModel.DataAnnotations;
using System.Windows.Input;
using Galtarix.Cascade.NamedEntityLocator;
using Galtarix.Locator.Core.Attributes;
using Galtarix.Locator.Core.Models;
using Galtarix.Locator.Core.ViewModels;
using Galtarix.Locator.NamedEntity.Attributes;
using Galtarix.Locator.NamedEntity.Commands;
using Galtarix.Locator.NamedEntity.Extensions;
using Galtarix.Locator.NamedEntity.Properties;
using Galtarix.Transformation.Shared.Extensions;

namespace Galtarix.Locator.NamedEntity
{
	public class GeneralTabViewModel : AbstractLocatorTabViewModel
	{
		public const string INTERNAL_NAME = "General";

		private readonly Lazy<OpenTableSettingsCommand> _openTableSettingsCommand;
		private readonly Lazy<SwitchTableModelCommand> _switchTableModelCommand;
		private readonly Lazy<SentimentRangeCommand> _sentimentRangeCommand;

		private SentimentFilterMode _sentimentFilterMode;

		public override string Name { get; } = INTERNAL_NAME;

		public override string DisplayName { get; } = NamedEntity_lng.GeneralTab;

		/// <summary>
		/// Help topic number that NamedEntityViewModel.HelpId returns while this tab is selected.
		/// </summary>
		public override int TopicId { get; } = 1160;

		public ObservableCollection<StringDataDisplayItem> TableModels { get; set; } = new ObservableCollection<StringDataDisplayItem>();

		public ObservableCollection<IntegerDataDisplayItem> TableColumns { get; set; } = new ObservableCollection<IntegerDataDisplayItem>();

		public ObservableCollection<string> EntityTypes { get; set; } = new ObservableCollection<string>();

		public GeneralTabViewModel(ICscNamedEntityLocator locatorMethod, ITableLoader tableLoader, Action modifiedAction = null) : base(modifiedAction)
		{
			// Must be assigned first, because the range properties and SelectedTableModel read
			// below all go through LocatorMethod.
			LocatorMethod = locatorMethod;

			_openTableSettingsCommand = new Lazy<OpenTableSettingsCommand>(
				() => new OpenTableSettingsCommand(this, tableLoader, null));

			_switchTableModelCommand = new Lazy<SwitchTableModelCommand>(
				() => new SwitchTableModelCommand(this, tableLoader));

			_sentimentRangeCommand = new Lazy<SentimentRangeCommand>(
				() => new SentimentRangeCommand(this));

			// Derived from the locator's stored bounds; for example, -1 and 1 give All, while -0.3
			// and 0.8 give Custom.
			_sentimentFilterMode =
				SentimentFilterModeToRangeConverter.ConvertBack(SentimentRangeMinimum, SentimentRangeMaximum);

			TableModels.AddRangeUnique(tableLoader.GetTableModels());
			// Columns are loaded for the table model already stored in the locator, so an empty or
			// unknown name yields only the blank item.
			TableColumns.AddRangeUnique(tableLoader.GetTableColumns(SelectedTableModel));
			// The empty string goes in first so that a blank choice heads the entity type list.
			EntityTypes.Add(string.Empty);
			EntityTypes.AddRangeUnique(LocatorMethod.EntityTypes.ToEnumerable());

			this.Validate();
		}

		public ICscNamedEntityLocator LocatorMethod { get; set; }

		public ICommand OpenTableSettingsCommand => _openTableSettingsCommand.Value;

		public ICommand SwitchTableModelCommand => _switchTableModelCommand.Value;

		public ICommand SentimentRangeCommand => _sentimentRangeCommand.Value;

		[TriggerModifiedAction]
		public CscLocNamedEntityExtractionMode ExtractionMode
		{
			// The getter reads the locator live, and the setter passes the locator and a selector
			// for its property to SetValue.
			get => LocatorMethod.ExtractionMode;
			set => SetValue(LocatorMethod, locator => locator.ExtractionMode, value);
		}

		[TriggerModifiedAction]
		[EmptyTableModelValidation]
		public string SelectedTableModel
		{
			get => LocatorMethod.TableModelName;
			set => SetValue(LocatorMethod, locator => locator.TableModelName, value);
		}

		/// <summary>
		/// These ids are global column ids, and NamedEntityViewModel treats a negative id as no
		/// column mapped.
		/// </summary>
		[TriggerModifiedAction]
		[ZeroColumnMappingValidation]
		public int SelectedTextColumnId
		{
			get => LocatorMethod.GlobalColumnIdText;
			set => SetValue(LocatorMethod, locator => locator.GlobalColumnIdText, value);
		}

		[TriggerModifiedAction]
		[ZeroColumnMappingValidation]
		public int SelectedConfidenceColumnId
		{
			get => LocatorMethod.GlobalColumnIdConfidence;
			set => SetValue(LocatorMethod, locator => locator.GlobalColumnIdConfidence, value);
		}

		[TriggerModifiedAction]
		[ZeroColumnMappingValidation]
		public int SelectedEntityTypeColumnId
		{
			get => LocatorMethod.GlobalColumnIdType;
			set => SetValue(LocatorMethod, locator => locator.GlobalColumnIdType, value);
		}

		[TriggerModifiedAction]
		[ZeroColumnMappingValidation]
		public int SelectedSentimentColumnId
		{
			get => LocatorMethod.GlobalColumnIdSentiment;
			set => SetValue(LocatorMethod, locator => locator.GlobalColumnIdSentiment, value);
		}

		/// <summary>
		/// The entity type filter text is limited to 256 characters by the StringLength check.
		/// </summary>
		[TriggerModifiedAction]
		[StringLength(256, ErrorMessageResourceName = nameof(NamedEntity_lng.ErrorMessageEntityTypeTooLong), ErrorMessageResourceType = typeof(NamedEntity_lng))]
		public string SelectedEntityType
		{
			get => LocatorMethod.FilterByEntityType;
			set => SetValue(LocatorMethod, locator => locator.FilterByEntityType, value);
		}

		[TriggerModifiedAction]
		public double ConfidenceThreshold
		{
			get => LocatorMethod.FilterByConfidenceThreshold;
			set => SetValue(LocatorMethod, locator => locator.FilterByConfidenceThreshold, value);
		}

		/// <summary>
		/// Unlike the other settings, this is kept only in the field rather than on the locator,
		/// and it has no TriggerModifiedAction.
		/// </summary>
		public SentimentFilterMode SentimentFilterMode
		{
			get => _sentimentFilterMode;
			set => SetValue(ref _sentimentFilterMode, value);
		}

		/// <summary>
		/// These stored bounds are what ConvertBack maps to a mode; for example, 0 and 1 read as
		/// Positive.
		/// </summary>
		[TriggerModifiedAction]
		public double SentimentRangeMinimum
		{
			get => LocatorMethod.FilterBySentimentRangeMin;
			set => SetValue(LocatorMethod, locator => locator.FilterBySentimentRangeMin, value);
		}

		[TriggerModifiedAction]
		public double SentimentRangeMaximum
		{
			get => LocatorMethod.FilterBySentimentRangeMax;
			set => SetValue(LocatorMethod, locator => locator.FilterBySentimentRangeMax, value);
		}

		[TriggerModifiedAction]
		public bool InvertSentimentRange
		{
			get => LocatorMethod.FilterBySentimentInverse;
			set => SetValue(LocatorMethod, locator => locator.FilterBySentimentInverse, value);
		}
	}
}
