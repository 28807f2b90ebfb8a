/*
 * Holds one named metadata value whose reads and writes can be redirected through replaceable
 * functions. Each read runs ProvideValueFunction, stores any non-null result as Value, and falls
 * back to the stored value when the function yields null. Each write runs SetValueAction, then
 * raises ValueChanged and a property change for Value. The constructor installs defaults that just
 * read and write the stored value, so both wrappers exist before first use.
 */
using System;
using System.Linq.Expressions;
using Galtarix.Shared.WPF;

namespace Galtarix.Transformation
{
    public class MetadataItem : Notifier
    {
        private Func<object> _provideValueFunction;


        private Func<object> _wrappedProvideValueFunction;


        private Action<MetadataItem, object> _setValueAction;
        private Action<MetadataItem, object> _wrappedSetValueAction;

        public event MetadataDictionary.MetadataItemValueChangedDelegate ValueChanged;
        #region Public Properties (5) 

        public string Key
        {
            get { return GetValue(() => Key); }
            set { SetValue(() => Key, value); }
        }

        public bool IsEditable
        {
            get { return GetValue(() => IsEditable); }
            set { SetValue(() => IsEditable, value); }
        }


        public Func<object> ProvideValueFunction
        {
            set
            {
                _provideValueFunction = value;
                _wrappedProvideValueFunction = () =>
                {
                    // Example: if the provider returns 5, then 5 is stored and returned; if it
                    // returns null, the last stored value is returned instead.
                    object ret = _provideValueFunction() ?? GetValue(() => Value);
                    if (ret != null) SetValue(() => Value, ret);
                    return ret;
                };
            }
        }


        public Action<MetadataItem, object> SetValueAction
        {
            set
            {
                _setValueAction = value;
                _wrappedSetValueAction = (MetadataItem o, object v) =>
                {
                    _setValueAction(o, v);
                    OnValueChanged();
                    OnPropertyChanged( ()=>Value );
                };
            }
        }


        public object Value
        {
            get { return _wrappedProvideValueFunction(); }
            set { _wrappedSetValueAction(this, value); }
        }


        private void OnValueChanged()
        {
            ValueChanged?.Invoke(this, this);
        }
        #endregion Public Properties 


        #region Public Methods (2) 


        public void Clear()
        {
            // Writes null straight to the stored value, skipping any custom SetValueAction, and
            // raises ValueChanged itself.
            SetValue(() => Value, null);
            OnValueChanged();
        }


        public MetadataItem()
        {
            ProvideValueFunction = () => GetValue(() => Value);
            SetValueAction = (MetadataItem m, object o) => SetValue(() => Value, o);
        }


        public override string ToString()
        {
            object ret;
            // Reads the stored value by name rather than through the Value property, so no
            // provider function runs; a null value shows as -.
            TryGetValue("Value", out ret);
            return (ret ?? "-").ToString();
        }


        #endregion Public Methods 
    }
}
