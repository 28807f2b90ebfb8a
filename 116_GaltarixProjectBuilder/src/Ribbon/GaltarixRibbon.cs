/*
 * Saves and restores the ribbon's minimized state, its quick access toolbar position and the
 * toolbar's contents as one XAML string. SaveLayout writes each toolbar item as its own XAML
 * fragment inside a RibbonSettings object, then serializes that object. LoadLayout parses it back
 * and rebuilds each item from its fragment. It then swaps each deserialized command for the live
 * one from the ProjectBuilderViewModel in DataContext, using the reflection helpers at the end.
 */
using System;
using System.IO;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;

namespace Galtarix.ProjectBuilder.Ribbon
{
    using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
    using Galtarix.Shared.WPF;

    public class GaltarixRibbon : System.Windows.Controls.Ribbon.Ribbon
    {
        public void LoadLayout(string layout)
        {
            // XamlReader.Load takes a stream here, so the text is turned into UTF-16 bytes and the
            // stream is rewound before reading.
            MemoryStream stream = new MemoryStream();
            byte[] data = System.Text.Encoding.Unicode.GetBytes(layout);
            stream.Write(data, 0, data.Length);
            stream.Seek(0, SeekOrigin.Begin);

            RibbonSettings ribbonSettings;
            // A parse failure, including a root that is not RibbonSettings, returns before
            // anything changes and leaves the ribbon as it was.
            try
            {
                ribbonSettings = (RibbonSettings)System.Windows.Markup.XamlReader.Load(stream);
            }
            catch
            {
                return;
            }

            IsMinimized = ribbonSettings.RibbonIsMinimized;
            ShowQuickAccessToolBarOnTop = ribbonSettings.ShowQuickAccessToolBarOnTop;

            for (int i = QuickAccessToolBar.Items.Count - 1; i >= 0; i--)
            {
                QuickAccessToolBar.Items.RemoveAt(i);
            }

            // Walking backwards and inserting at index 0 keeps the saved order: entries A, B, C
            // are inserted as C, then B, then A, which gives A, B, C. Walking backwards also lets
            // RemoveAt(i) drop a bad entry without shifting the indices still to be visited.
            for(int i = ribbonSettings.QuickAccessToolbarControls.Count - 1; i >= 0; i--)
            {
                QuickAccessToolbarControl QATControl = ribbonSettings.QuickAccessToolbarControls[i];
                StringReader stringReader = new StringReader(QATControl.Xaml);
                var xmlReader = System.Xml.XmlReader.Create(stringReader);
                try
                {
                    var control = System.Windows.Markup.XamlReader.Load(xmlReader);
                    if (BindCommand(control))
                    {
                        QuickAccessToolBar.Items.Insert(0, control);
                    }
                }
                catch (Exception)
                {
                    // A fragment that fails to parse or bind is skipped and dropped from the
                    // loaded settings. This includes the case where DataContext is not a
                    // ProjectBuilderViewModel.
                    ribbonSettings.QuickAccessToolbarControls.RemoveAt(i);
                }

            }

        }

        /// <summary>
        /// Returns false when the control, or any item nested in it, holds a BaseCommand whose Name
        /// the view model cannot resolve. Commands of other types are kept as loaded.
        /// </summary>
        private bool BindCommand(object control)
        {

            
            var commandCastedToBase = GetCommand(control);
            if (commandCastedToBase != null)
            {
                var command = commandCastedToBase as BaseCommand;
                if (command != null)
                {
                    var viewModel = (ProjectBuilderViewModel)this.DataContext;
                    commandCastedToBase = viewModel.GetCommand(command.Name);
                    if (commandCastedToBase == null)
                    {
                        return false;
                    }
                    SetCommand(control, commandCastedToBase);
                    SetQuickAccessToolBarId(control, commandCastedToBase);
                }
            }
            // One unresolved command in a child rejects the whole containing control.
            var ri = control as ItemsControl;
            if (ri != null)
            {
                foreach (object o in ri.Items)
                {
                    if (!BindCommand(o))
                    {
                        return false;
                    }
                }
            }
            return true;
        }

        public string SaveLayout()
        {
            var ribbonSettings = new RibbonSettings
                                 {
                                     RibbonIsMinimized = this.IsMinimized,
                                     ShowQuickAccessToolBarOnTop = this.ShowQuickAccessToolBarOnTop
                                 };



            foreach (var item in QuickAccessToolBar.Items)
            {
                var qatControl = new QuickAccessToolbarControl();

                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                // Fragment conformance with no declaration makes each item a standalone snippet
                // that LoadLayout parses on its own. Expression mode writes bindings as markup
                // rather than as their current values.
                var xmlWriter = System.Xml.XmlWriter.Create(sb, new System.Xml.XmlWriterSettings
                                                                {
                                                                   Indent = true,
                                                                   ConformanceLevel = System.Xml.ConformanceLevel.Fragment,
                                                                   OmitXmlDeclaration = true,
                                                                   NamespaceHandling = System.Xml.NamespaceHandling.OmitDuplicates
                                                                });
                var serializationManager = new XamlDesignerSerializationManager(xmlWriter)
                {
                    XamlWriterMode = XamlWriterMode.Expression
                };
                System.Windows.Markup.XamlWriter.Save(item, serializationManager);
                qatControl.Xaml = sb.ToString();

                ribbonSettings.QuickAccessToolbarControls.Add(qatControl);
            }


            return System.Windows.Markup.XamlWriter.Save(ribbonSettings);
        }

        public static ICommand GetCommand(object control)
        {
            // Returns null when the control has no public Command property or when its value is
            // not an ICommand.
            var  propInfo = control.GetType().GetProperty("Command");
            if ( propInfo != null)
            {
                return propInfo.GetValue(control, null) as ICommand;
            }
            return null;
        }

        public static void SetCommand(object control, ICommand value)
        {
            // There is no null check here, so the control must have the property or the call
            // throws. The same holds for QuickAccessToolBarId below.
            var propInfo = control.GetType().GetProperty("Command");
            propInfo.SetValue(control, value, null);
        }

        public static void SetQuickAccessToolBarId(object control, ICommand value)
        {
            var propInfo = control.GetType().GetProperty("QuickAccessToolBarId");
            propInfo.SetValue(control, value, null);
        }
    }
}
