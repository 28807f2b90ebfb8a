/*
 * Pairs a view model type with a view control type and shows them together in a new window.
 * ShowDialog creates the view through its parameterless constructor and the view model through the
 * first public constructor that reflection lists, passing each parameter's default value or null.
 * Optional binding strings copy named view model values into the view's dependency properties and
 * bind them. The window is then sized and given an owner, and it is either shown modally with the
 * method returning after it closes, or shown with the method returning at once. A settings object
 * created on first use sets a flag when any setting changes.
 */
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Base;
using Galtarix.ProjectBuilder.UserControls;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Data;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF;

namespace Galtarix.ProjectBuilder.Services
{
    public partial class ViewmodelToViewMapping<TVm, TView> : IViewModelToViewMapping where TVm : ViewModelBase where TView : System.Windows.Controls.Control
    {
		/// <summary>
		/// Each entry has the form "ViewProperty,ViewModelPath" with an optional "|Mode" after the
		/// path, for example "Text,Name|TwoWay".
		/// </summary>
		private readonly string[] _propBindings;
        /// <summary>
        /// Set by each ShowDialog call and read in OnWindowLoaded, so the value from the latest
        /// call applies to any window that loads after it.
        /// </summary>
        private bool _allowMinimize = true;
		
		public ViewmodelToViewMapping()
        {
            this._propBindings = new string[0];
        }

        public ViewmodelToViewMapping(string[] propertyBindings)
        {
            this._propBindings = propertyBindings;
		}

        public Type ViewModel
        {
            get { return typeof(TVm); }
        }

        public Type View
        {
            get { return typeof(TView); }
        }

        ViewModelBase IViewModelToViewMapping.ShowDialog(bool isModal, string title, double width, double height, bool resizable, bool messageBoxWindow, bool allowMinimize, DependencyObject owner)
        {
            return this.ShowDialog(isModal, title, width, height, resizable, messageBoxWindow, allowMinimize, owner);
        }

        public TVm ShowDialog(bool isModal, string title, double width = 0, double height = 0, bool resizable = true, bool messageBoxWindow = false, bool allowMinimize = true, DependencyObject owner = null)
        {
			_allowMinimize = allowMinimize;
            var mainView = ServiceLocator.GetService<IMainView>();

            var view = Activator.CreateInstance<TView>();
			Type vmType = typeof(TVm);
			ConstructorInfo ctor = vmType.GetConstructors().First<ConstructorInfo>();
			var parameters = ctor.GetParameters();
			// A parameter without a default reports DBNull, which becomes null. For example,
			// (string name, int n = 5) is called with null and 5.
			object [] args = parameters.Select(p => p.DefaultValue is DBNull ? null : p.DefaultValue).ToArray();
			var viewModel = (TVm)ctor.Invoke(args);

            this.SetBinding(view, viewModel);

            var dialog = messageBoxWindow ? new MessageboxWindow() : new Window();
            dialog.ShowInTaskbar = false;
            dialog.WindowStartupLocation = WindowStartupLocation.CenterOwner;
            dialog.Title = title;
            dialog.Content = view;
            dialog.DataContext = viewModel;
            dialog.WindowStyle = WindowStyle.SingleBorderWindow;

            // The maximum width is the requested width but not below 500. Each minimum adds 20 or
            // 42 to the view's own minimum when that exceeds 370 or 170, so a view MinWidth of 400
            // gives 420.
            dialog.MaxWidth = width > 500 ? width : 500;
            dialog.MinWidth = view.MinWidth > 370 ? view.MinWidth + 20 : 370;
            dialog.MinHeight = view.MinHeight > 170 ? view.MinHeight + 42 : 170;

            // An owner that is not a Window falls back to the main view if that is a Window, and
            // otherwise the dialog has no owner.
            dialog.Owner = owner as Window ?? mainView as Window;
			dialog.Loaded += OnWindowLoaded;

            if (!resizable)
                dialog.ResizeMode = ResizeMode.NoResize;

            // A width or height below 1 means size to content, and later checks override earlier
            // ones. For example, width 800 with height 0 gives SizeToContent.Height and a fixed
            // Width of 800.
            if (width < 1)
                dialog.SizeToContent = SizeToContent.Width;

            if (height < 1)
                dialog.SizeToContent = SizeToContent.Height;

            if (height < 1 && width < 1)
                dialog.SizeToContent = SizeToContent.WidthAndHeight;

            if ((int)width > 0)
                dialog.Width = width;

            if ((int)height > 0)
                dialog.Height = height;

            // The modal ShowDialog blocks until the window closes, and the view model is returned
            // after that.
            if (isModal)
            {
                dialog.ShowDialog();
				dialog.Loaded -= OnWindowLoaded;
                return viewModel;
            }
            else
            {
                // The non-modal path returns as soon as the window is shown.
                dialog.Show();
				dialog.Loaded += OnWindowLoaded;
                return viewModel;
            }
        }

        private void OnWindowLoaded(object sender, RoutedEventArgs routedEventArgs)
        {
            if (!_allowMinimize)
            {
                // Runs on Loaded and uses the allowMinimize value stored by the most recent
                // ShowDialog call.
                Tools.HideMinimizeBox(sender as Window);
            }
        }

		private void SetBinding(TView view, TVm vm)
        {
            // View dependency properties are matched by name, and entries that name no such
            // property are skipped.
            var depProps = new List<DependencyProperty>(DialogService.GetDependencyProperties(view, false));

            foreach (var t in this._propBindings)
            {
                var bdef = t.Split(',');

                var dp = depProps.FirstOrDefault(d => d.Name == bdef[0]);

                if (dp != null)
                    BindingOperations.SetBinding(view, dp, CreateBinding(bdef[1], vm, view, dp));
                
            }

        }

        /// <summary>
        /// If TryGetValue finds a value, it is written to the property first. The binding has no
        /// Source, so it resolves against the view's inherited DataContext, which is the view model
        /// set on the dialog.
        /// </summary>
        private static Binding CreateBinding(string input, TVm vm, TView view, DependencyProperty dp)
        {
            var vals = input.Split('|');

            object result;

            if (vm.TryGetValue(vals[0], out result))
                view.SetValue(dp, result);

            var binding = new Binding(vals[0]);

            var mode = BindingMode.Default;

            // Mode text is matched ignoring case, so "oneway" gives OneWay.
            if (vals.Length > 1)
            {
                try
                {
                    mode = (BindingMode)Enum.Parse(typeof(BindingMode), vals[1], true);
                }
                catch
                {
                    // An unparsable mode falls back to the default mode.
                    mode = BindingMode.Default;
                }
            }

            binding.Mode =mode;

            return binding;
        }

        public bool? ShowDialog(ViewModelBase vm, bool isModal, string title, double width = 0, double height = 0, bool resizable = true, bool messageBoxWindow = false, bool allowMinimize = true, DependencyObject owner = null)
        {
			return this.ShowDialog((TVm)vm, isModal, title, width, height, resizable, messageBoxWindow, allowMinimize, owner);
        }

		private DialogSettings<TView> _dialogSettings;
        private bool _settingsChanged;

        /// <summary>
        /// Created on first access and hooked so that any setting change sets _settingsChanged.
        /// </summary>
        private DialogSettings<TView> DialogSettings
        {
            get
            {
                if (_dialogSettings == null)
                {
                    _dialogSettings = new DialogSettings<TView>();
                    _dialogSettings.SettingChanging += this.SettingChanging;
                }
                return _dialogSettings;
            }
        }

        private void SettingChanging(object sender, SettingChangingEventArgs e)
        {
            this._settingsChanged = true;
        }
    }
}
