/*
 * Tab view model for the general barcode options: mode, result voting and a length range. Each
 * property reads from and writes through to the shared locator method. Changing the mode raises a
 * static event that the Settings tab uses to refresh whether it is enabled. The length setters
 * reject a value that would cross the other bound.
 */
using Galtarix.Cascade.BarcodeLoc;
using Galtarix.Locator.Barcode.Properties;
using Galtarix.Locator.Barcode.ViewModels;
using Galtarix.Locator.Core.Attributes;
using Galtarix.Locator.Core.ViewModels;
using System;

namespace Galtarix.Locator.Barcode.ViewModels
{
    public sealed class GeneralTabViewModel : AbstractLocatorTabViewModel
    {
        /// <summary>
        /// The static event lets any Settings tab react to mode changes without a reference to this
        /// tab.
        /// </summary>
        public delegate void OnOptionChange();
        public static new event OnOptionChange onOptionChange;
        public new const string INTERNAL_NAME = "General";

        public override string Name { get; } = INTERNAL_NAME;

        public override string DisplayName { get; } = BarcodeLocator_lng.GeneralTab;

        /// <summary>
        /// This value becomes the dialog's help topic while this tab is selected.
        /// </summary>
        public override int TopicId { get; } = 1100;

        public GeneralTabViewModel(ICscBarcodeLocator locatorMethod, Action modifiedAction)
            : base(modifiedAction)
        {

            LocatorMethod = locatorMethod;
            Validate();
        }

        public ICscBarcodeLocator LocatorMethod { get; set; }

        [TriggerModifiedAction]
        public int BarcodeMode
        {
            // The enum is exposed as an int, likely for binding; the setter casts it back.
            get => (int)LocatorMethod.BarcodeMode;
            set
            {
                SetValue(LocatorMethod, loc => loc.BarcodeMode, (CscLocatorBarcodeMode)value, nameof(BarcodeMode));
                // The value is stored before the event fires, so handlers read the new mode.
                onOptionChange();
            }
        }

        [TriggerModifiedAction]
        public int BarcodeResultVoting
        {
            get => (int)LocatorMethod.BarcodeResultVoting;
            set => SetValue(LocatorMethod, loc => loc.BarcodeResultVoting, (CscLocatorBarcodeResultVoting)value, nameof(BarcodeResultVoting));
        }

        [TriggerModifiedAction]
        public int BarcodeLengthMin
        {
            get => LocatorMethod.BarcodeLengthMin;
            set
            {
                // Accepted only if it does not exceed the current maximum: with max 10, 12 is
                // rejected and 10 is stored.
                if (!ValidateBarcodeLength(value, "MinLength"))
                {
                    SetValue(LocatorMethod, loc => loc.BarcodeLengthMin, value, nameof(BarcodeLengthMin));
                }
                // Raised even when rejected, so bound controls re-read the stored value.
                OnPropertyChanged(nameof(BarcodeLengthMin));
            }
        }

        [TriggerModifiedAction]
        public int BarcodeLengthMax
        {
            get => LocatorMethod.BarcodeLengthMax;
            set
            {
                // Accepted only if not below the current minimum: with min 3, 2 is rejected.
                if (!ValidateBarcodeLength(value, "MaxLength"))
                {
                    SetValue(LocatorMethod, loc => loc.BarcodeLengthMax, value, nameof(BarcodeLengthMax));
                    OnPropertyChanged(nameof(BarcodeLengthMax));
                }
            }
        }

        [TriggerModifiedAction]
        public bool BarcodeRestrictLength
        {
            get => LocatorMethod.BarcodeRestrictLength;
            set => SetValue(LocatorMethod, loc => loc.BarcodeRestrictLength, value, nameof(BarcodeRestrictLength));
        }

        /// <summary>
        /// Returns true when the value is invalid. A minimum above the maximum, or a maximum below
        /// the minimum, is invalid; equal bounds pass.
        /// </summary>
        private bool ValidateBarcodeLength(int value, string ctrlNumericUpDown)
        {
            if (ctrlNumericUpDown == "MinLength" && value > BarcodeLengthMax)
            {
                return true;
            }

            if (ctrlNumericUpDown == "MaxLength" && value < BarcodeLengthMin)
            {
                return true;
            }

            return false;
        }
    }
}
