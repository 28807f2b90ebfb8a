/*
 * A selectable barcode type in the settings list, with change notification for its check and
 * visibility state. Two instances can be linked as mutually exclusive counterparts, and checking
 * one unchecks the other. The settings tab builds these objects, links the pairs and listens to
 * their changes. The constructor sets the backing fields directly, so creating an instance raises
 * no notifications.
 */
using System;
using Galtarix.Cascade.BarcodeLoc;
using Galtarix.Locator.Barcode.Properties;
using Galtarix.Locator.Core.ViewModels;

namespace Galtarix.Locator.Barcode
{
    public class Barcode : AbstractBaseViewModel
    {
        private bool _isChecked;
        private bool _isVisible;
        private readonly Func<bool> _highAccuracyGetter;

        public Barcode(string id, string name, bool isAutoDetected, bool isHighAccuracy, bool isChecked, bool isVisible, Func<bool> highAccuracyGetter)
        {
            Id = id;
            Name = name;
            IsAutoDetected = isAutoDetected;
            IsHighAccuracy = isHighAccuracy;
            _isChecked = isChecked;
            _isVisible = isVisible;
            _highAccuracyGetter = highAccuracyGetter;
        }

        public string Id { get; }

        public string Name { get; }

        /// <summary>
        /// An auto-detected type gets a trailing marker: "QR" becomes "QR *".
        /// </summary>
        public string DisplayName => Name + (IsAutoDetected ? " *" : "");

        public bool IsAutoDetected { get; }

        public bool IsHighAccuracy { get; }

        /// <summary>
        /// Set on both members of a pair, one pointing at the other; null for unpaired types.
        /// </summary>
        public Barcode MutuallyExclusiveCounterpart { get; set; }

        public bool IsChecked
        {
            get => _isChecked;
            set
            {
                if (value == _isChecked)
                {
                    return;
                }

                _isChecked = value;
                OnPropertyChanged(nameof(IsChecked));

                // Only checking propagates. Unchecking the counterpart goes through its own setter
                // with false, so it does not recurse back into this one.
                if (IsMutuallyExclusive & value)
                {
                    MutuallyExclusiveCounterpart.IsChecked = false;
                }
            }
        }

        public bool IsVisible
        {
            get => _isVisible;
            set
            {
                if (value == _isVisible)
                {
                    return;
                }

                _isVisible = value;
                OnPropertyChanged(nameof(IsVisible));
            }
        }

        /// <summary>
        /// A pair with no high-accuracy member, such as Code39, always shows the tooltip. A pair
        /// with one shows it only while the getter reports high accuracy on; the getter is read on
        /// each access.
        /// </summary>
        public bool ShowToolTip => IsMutuallyExclusive && (!IsPartOfHighAccuracyMutuallyExclusivePair || _highAccuracyGetter());

        private bool IsPartOfHighAccuracyMutuallyExclusivePair => IsHighAccuracy || (IsMutuallyExclusive && MutuallyExclusiveCounterpart.IsHighAccuracy);

        /// <summary>
        /// The counterpart name is null for unpaired types, though ShowToolTip is false for them.
        /// </summary>
        public string ToolTip => string.Format(Galtarix.Locator.Barcode.Properties.BarcodeLocator_lng.BarcodeTypeTooltip, Name, MutuallyExclusiveCounterpart?.Name);

        public bool IsMutuallyExclusive => MutuallyExclusiveCounterpart != null;

        public override string ToString() => Name;

        /// <summary>
        /// Hides the base member to make it public, so the settings tab can raise ShowToolTip
        /// changes, which have no setter of their own.
        /// </summary>
        public new void OnPropertyChanged(string propertyName) => base.OnPropertyChanged(propertyName);
    }
}
