/*
 * Tab view model for barcode engine settings and the checklist of barcode types. The constructor
 * builds the sorted list from the locator's type ids, then links four mutually exclusive pairs, so
 * the list must exist before the linking. Each Barcode's IsChecked change is pushed back into the
 * locator, marks the dialog modified and runs the dialog's validation. Auto-detect and high
 * accuracy settings rewrite check and visibility state across the list through those same setters.
 * The tab also listens to the General tab's static mode event to refresh IsTabEnabled.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.BarcodeLoc;
using Galtarix.Locator.Barcode.Properties;
using Galtarix.Locator.Core.Attributes;
using Galtarix.Locator.Core.ViewModels;

namespace Galtarix.Locator.Barcode.ViewModels
{
    public sealed class SettingsTabViewModel : AbstractLocatorTabViewModel
    {
        public new const string INTERNAL_NAME = "Settings";

        private readonly Action _locatorValidateAction;
        /// <summary>
        /// High-accuracy types, collected while the list is built so UpdateHighAccuracyBarcodes can
        /// reach them directly.
        /// </summary>
        private readonly HashSet<Barcode> _highAccuracyBarcodes = new HashSet<Barcode>();

        public override string Name { get; } = INTERNAL_NAME;

        public override string DisplayName { get; } = BarcodeLocator_lng.SettingsTab;

        public SettingsTabViewModel(ICscBarcodeLocator locatorMethod, Action modifiedAction, Action locatorValidateAction)
            : base(modifiedAction)
        {
            LocatorMethod = locatorMethod;
            _locatorValidateAction = locatorValidateAction;
            // LocatorMethod must be assigned before this and before CreateBarcodeList, which both
            // read it.
            Validate();

            BarcodeList = CreateBarcodeList();
            SetMutuallyExclusiveCounterparts();
            GeneralTabViewModel.onOptionChange += SettingsTabEnabled;
        }

        public void SettingsTabEnabled()
        {
            OnPropertyChanged(nameof(IsTabEnabled));
        }

        public override int TopicId => 1099;

        public ICscBarcodeLocator LocatorMethod { get; set; }

        /// <summary>
        /// The tab is disabled only in guaranteed-reading mode; every other mode enables it.
        /// </summary>
        public bool IsTabEnabled { get => (LocatorMethod.BarcodeMode != CscLocatorBarcodeMode.CscLBC_GuaranteedReading); }

        public int BarcodeCount => BarcodeList.Count(barcode => barcode.IsChecked);

        public List<Barcode> BarcodeList { get; }

        [TriggerModifiedAction]
        public bool BarcodeAutoDetect
        {
            get => LocatorMethod.AutoDetect;
            set
            {
                // Checking auto-detected types first makes each change reach the locator through
                // OnBarcodePropertyChanged before AutoDetect itself is set. Turning auto-detect
                // off leaves the current checks unchanged.
                if (value)
                {
                    SetAutoDetectedBarcodes();
                }

                // Assigned directly rather than through SetValue, so both notifications are raised
                // explicitly.
                LocatorMethod.AutoDetect = value;

                OnPropertyChanged(nameof(BarcodeAutoDetect));
                OnPropertyChanged(nameof(BarcodeCount));
            }
        }

        [TriggerModifiedAction]
        public bool EnableChecksums
        {
            get => LocatorMethod.BarcodeCheckSum;
            set => SetValue(LocatorMethod, loc => loc.BarcodeCheckSum, value, nameof(EnableChecksums));
        }

        [TriggerModifiedAction]
        public bool DespeckleMethod
        {
            // Only the low-latency zoom-out method reads as true; None and any other value read as
            // false.
            get => LocatorMethod.DespeckleMethod == CscBarcodeLocDespeckleMethod.CscBLDS_LowLatencyZoomOut;
            set
            {
                var despeckleMethod = value ? CscBarcodeLocDespeckleMethod.CscBLDS_LowLatencyZoomOut : CscBarcodeLocDespeckleMethod.CscBLDS_None;
                SetValue(LocatorMethod, loc => loc.DespeckleMethod, despeckleMethod, nameof(DespeckleMethod));
            }
        }

        [TriggerModifiedAction]
        public int MinimumLength1D
        {
            get => LocatorMethod.Barcode1DMinLength;
            set => SetValue(LocatorMethod, loc => loc.Barcode1DMinLength, value, nameof(MinimumLength1D));
        }

        [TriggerModifiedAction]
        public bool HighAccuracy
        {
            get => LocatorMethod.HighAccuracy;
            set
            {
                SetValue(LocatorMethod, loc => loc.HighAccuracy, value, nameof(HighAccuracy));
                // Runs after the new value is stored, since the update reads
                // LocatorMethod.HighAccuracy.
                UpdateHighAccuracyBarcodes();
            }
        }

        private List<Barcode> CreateBarcodeList()
        {
            var allBarcodeTypes = LocatorMethod.AllBarcodeTypes;
            var autoDetectBarcodeTypes = LocatorMethod.AutoDetectBarcodeTypes;

            var barcodeList = new List<Barcode>(allBarcodeTypes.Length);

            foreach (var barcodeTypeId in allBarcodeTypes)
            {
                var barcodeTypeName = LocatorMethod.get_BarcodeTypeName(barcodeTypeId);
                var isBarcodeTypeAutoDetected = autoDetectBarcodeTypes.Contains(barcodeTypeId);
                var isBarcodeTypeHighAccuracy = barcodeTypeId == LocatorMethod.DataMatrixHighAccuracy
                                                || barcodeTypeId == LocatorMethod.Pdf417HighAccuracy
                                                || barcodeTypeId == LocatorMethod.QRHighAccuracy;

                // Update the locator properties if we are in auto-detected mode
                if (LocatorMethod.AutoDetect)
                {
                    LocatorMethod.EnableBarcodeType(barcodeTypeId, isBarcodeTypeAutoDetected);
                }

                var isChecked = LocatorMethod.AutoDetect ? isBarcodeTypeAutoDetected : LocatorMethod.IsBarcodeTypeEnabled(barcodeTypeId);
                // Non-high-accuracy types are always visible; high-accuracy types are visible only
                // while high accuracy is on.
                var isVisible = !isBarcodeTypeHighAccuracy || HighAccuracy;

                // The lambda reads HighAccuracy on each call, so ShowToolTip tracks later changes.
                var b = new Barcode(barcodeTypeId, barcodeTypeName, isBarcodeTypeAutoDetected, isBarcodeTypeHighAccuracy, isChecked, isVisible, () => HighAccuracy);
                // Subscribing here is safe, because the constructor sets fields directly and
                // raises no events.
                b.PropertyChanged += OnBarcodePropertyChanged;

                barcodeList.Add(b);

                if (isBarcodeTypeHighAccuracy)
                {
                    _highAccuracyBarcodes.Add(b);
                }
            }

            // Sorted by name, so list order and any order-dependent updates follow names, not
            // locator ids.
            return barcodeList.OrderBy(b => b.Name).ToList();
        }

        private void SetMutuallyExclusiveCounterparts()
        {
            // Each key and value are the two ids of one exclusive pair. Every high-accuracy id
            // appears here, so each high-accuracy Barcode gets a counterpart.
            var mutualExclusive = new Dictionary<string, string>
                                      {
                                          { LocatorMethod.Code39, LocatorMethod.Code39NoStartStop },
                                          { LocatorMethod.DataMatrix, LocatorMethod.DataMatrixHighAccuracy },
                                          { LocatorMethod.Pdf417, LocatorMethod.Pdf417HighAccuracy },
                                          { LocatorMethod.QR, LocatorMethod.QRHighAccuracy },
                                      };

            foreach (var pair in mutualExclusive)
            {
                // First throws if either id is missing from the list.
                var b1 = BarcodeList.First(b => b.Id == pair.Key);
                var b2 = BarcodeList.First(b => b.Id == pair.Value);

                b1.MutuallyExclusiveCounterpart = b2;
                b2.MutuallyExclusiveCounterpart = b1;
            }
        }

        private void SetAutoDetectedBarcodes()
        {
            // Checking a type unchecks its counterpart. If both members of a pair are
            // auto-detected, the one later in list order ends checked.
            foreach (var barcode in BarcodeList)
            {
                barcode.IsChecked = barcode.IsAutoDetected;
            }
        }

        private void OnBarcodePropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // Only check changes matter; visibility and tooltip notifications are ignored.
            if (e.PropertyName != nameof(Barcode.IsChecked))
            {
                return;
            }

            var b = (Barcode)sender;
            // This also runs for a counterpart unchecked by mutual exclusion, so the locator
            // receives both halves of the swap.
            LocatorMethod.EnableBarcodeType(b.Id, b.IsChecked);
            OnPropertyChanged(nameof(BarcodeCount));
            Modified?.Invoke();
            _locatorValidateAction();
        }

        private void UpdateHighAccuracyBarcodes()
        {
            foreach (var b in _highAccuracyBarcodes)
            {
                // Shown or hidden together with the high accuracy option.
                b.IsVisible = LocatorMethod.HighAccuracy;

                if (!LocatorMethod.HighAccuracy && b.IsChecked)
                {
                    // Turning high accuracy off moves a checked high-accuracy type's check to its
                    // standard counterpart. For example, QR high accuracy checked becomes QR
                    // checked, and mutual exclusion unchecks the hidden type.
                    b.MutuallyExclusiveCounterpart.IsChecked = true;
                }

                // ShowToolTip is computed, so both members of the pair are notified explicitly.
                b.OnPropertyChanged(nameof(Barcode.ShowToolTip));
                b.MutuallyExclusiveCounterpart.OnPropertyChanged(nameof(Barcode.ShowToolTip));
            }
        }
    }
}
