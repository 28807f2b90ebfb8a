/*
 * Base for rectangular items that keeps position and size in one WPF Rect and exposes them as
 * bindable properties, along with enabled, locked, selected, visible and selectable flags. Each
 * setter writes its backing field and then calls the inherited OnPropertyChanged with a lambda
 * naming the property, so bound views refresh.
 */
using System.Windows;
using System.Drawing;

namespace Galtarix.Shared.WPF.Classes
{
    public abstract class Rectangle : Notifier, IRectangle
    {
        #region Public Properties

        /// <summary>
        /// Rect is a struct, so this returns a copy, and changing that copy leaves _rect alone;
        /// setting Left, Top, Width or Height passes only that property's name, not Rect.
        /// </summary>
        public Rect Rect
        {
            get
            {
                return _rect;
            }
        }

        /// <summary>
        /// Unlike the flags, the four geometry setters have no equality check, so they notify on
        /// every assignment even when the value is unchanged.
        /// </summary>
        public double Left
        {
            get
            {
                return _rect.X;
            }
            set
            {
                _rect.X = value;
                OnPropertyChanged(() => Left);
            }
        }

        public double Top
        {
            get
            {
                return _rect.Y;
            }
            set
            {
                _rect.Y = value;
                OnPropertyChanged(() => Top);
            }
        }

        public double Width
        {
            get
            {
                return _rect.Width;
            }
            set
            {
                // Rect's Width and Height setters reject negative values with ArgumentException,
                // so a negative value leaves _rect unchanged and raises no notification.
                _rect.Width = value;
                OnPropertyChanged(() => Width);
            }
        }

        public double Height
        {
            get
            {
                return _rect.Height;
            }
            set
            {
                _rect.Height = value;
                OnPropertyChanged(() => Height);
            }
        }
        #endregion

        #region Public fields

        public bool IsEnabled
        {
            get
            {
                return _isEnabled;
            }
            set
            {
                // Returning early on an equal value keeps repeated assignments from raising change
                // events.
                if (_isEnabled == value)
                    return;

                _isEnabled = value;

                OnPropertyChanged(() => IsEnabled);
            }
        }

        public bool IsLocked
        {
            get
            {
                return _isLocked;
            }
            set
            {
                if (_isLocked == value)
                    return;

                _isLocked = value;

                OnPropertyChanged(() => IsLocked);
            }
        }

        public bool IsSelected
        {
            get
            {
                return _isSelected;
            }
            set
            {
                if (_isSelected == value)
                    return;

                _isSelected = value;

                OnPropertyChanged(() => IsSelected);
            }
        }

        public bool IsVisible
        {
            get
            {
                return _isVisible;
            }
            set
            {
                if (_isVisible == value)
                    return;

                _isVisible = value;

                OnPropertyChanged(() => IsVisible);
            }
        }

        public bool IsSelectable
        {
            get
            {
                return _isSelectable;
            }
            set
            {
                if (_isSelectable == value)
                    return;

                _isSelectable = value;

                OnPropertyChanged(() => IsSelectable);
            }
        }
        #endregion

        #region Fields

        /// <summary>
        /// Starts as the default Rect at 0,0 with zero size, not Rect.Empty, so the geometry
        /// setters can write to it without throwing.
        /// </summary>
        private Rect _rect;

        /// <summary>
        /// New instances start enabled, visible and selectable, but neither locked nor selected.
        /// </summary>
        private bool _isEnabled = true;
        private bool _isLocked;
        private bool _isSelected;
        private bool _isVisible = true;
        private bool _isSelectable = true;

        #endregion
    }
}
