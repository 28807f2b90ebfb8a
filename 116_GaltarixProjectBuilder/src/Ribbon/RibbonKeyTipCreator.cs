/*
 * Assigns keyboard key tips across a Fluent ribbon: the application menu first, then each tab,
 * then the visible controls in each tab's groups and in nested split, drop-down and menu items.
 * Each scope carries a list of tips already taken and a lookup from tip to element. The menu and
 * the tab headers share one scope, all groups of a tab share another, and each split button,
 * drop-down button or menu item opens a fresh scope for its items.
 */
namespace Galtarix.ProjectBuilder.Ribbon
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;

    using Fluent;
	using Galtarix.Shared.WPF;
	using System.Windows;

	public static class RibbonKeyTipCreator
    {
        public static void Execute(Ribbon ribbon)
        {
            var keyTips = new List<string>();
            var keyTipElementLookup = new Dictionary<string, object>();
            // The menu is registered first in the shared scope, so tab header tips are chosen
            // around its tip.
            var applicationMenu = GetApplicationMenu(ribbon);
            if (applicationMenu != null)
            {
                CreateRibbonKeyTip(applicationMenu, keyTips, keyTipElementLookup);
            }

            SetRibbonKeyTips(ribbon.Tabs, keyTips, keyTipElementLookup);
        }

        /// <summary>
        /// Accepts a Menu that is itself an ApplicationMenu or one hosting it in its visual tree.
        /// Returns null when neither holds.
        /// </summary>
        private static DependencyObject GetApplicationMenu(Ribbon ribbon)
        {
            if (ribbon.Menu == null)
            {
                return null;
            }

            return ribbon.Menu as ApplicationMenu ?? ribbon.Menu.FindVisualChildren<ApplicationMenu>().FirstOrDefault();
        }

        private static void SetRibbonKeyTips(IEnumerable ribbonItems, IList<string> keyTipsForAllTabs, IDictionary<string, object> keyTipElementLookup)
        {
            // Checks run in order and the first matching type wins. Items of any other type are
            // ignored.
            foreach (var ribbonItem in ribbonItems)
            {
                var ribbonTabItem = ribbonItem as RibbonTabItem;
                if (ribbonTabItem != null)
                {
                    CreateRibbonKeyTip(ribbonTabItem, keyTipsForAllTabs, keyTipElementLookup);

                    // Fresh lists mean a tab's controls are keyed apart from the tab headers.
                    // Nested group boxes reuse the passed lists, so all controls of one tab
                    // compete for tips.
                    var keyTipsForEachTab = new List<string>();
                    var keyTipElementLookupForEachTab = new Dictionary<string, object>();
                    SetRibbonKeyTips(ribbonTabItem.Groups, keyTipsForEachTab, keyTipElementLookupForEachTab);
				}
                else
                {
                    var ribbonGroupBox = ribbonItem as RibbonGroupBox;
					if (ribbonGroupBox != null)
					{
						UIElement element = ribbonGroupBox;
						// A hidden group box is skipped together with all of its contents.
						if(element.Visibility != Visibility.Visible)
						{
							continue;
						}
                        SetRibbonKeyTips(ribbonGroupBox.Items, keyTipsForAllTabs, keyTipElementLookup);
                        continue;
                    }

                    var button = ribbonItem as Button;
                    if (button != null)
                    {
                        CreateRibbonKeyTip(button, keyTipsForAllTabs, keyTipElementLookup);
                        continue;
                    }

                    var splitButton = ribbonItem as SplitButton;
                    if (splitButton != null)
                    {
                        CreateRibbonKeyTip(splitButton, keyTipsForAllTabs, keyTipElementLookup);

                        // The split button's own tip sits in the enclosing scope, while its items
                        // get their own scope.
                        var keyTipsForEachTab = new List<string>();
                        var keyTipElementLookupForEachTab = new Dictionary<string, object>();
                        SetRibbonKeyTips(splitButton.Items, keyTipsForEachTab, keyTipElementLookupForEachTab);
                        continue;
                    }

                    var toggleButton = ribbonItem as ToggleButton;
                    if (toggleButton != null)
                    {
                        CreateRibbonKeyTip(toggleButton, keyTipsForAllTabs, keyTipElementLookup);
                        continue;
                    }

                    var dropDownButton = ribbonItem as DropDownButton;
                    if (dropDownButton != null)
                    {
                        CreateRibbonKeyTip(dropDownButton, keyTipsForAllTabs, keyTipElementLookup);

                        var keyTipsForEachTab = new List<string>();
                        var keyTipElementLookupForEachTab = new Dictionary<string, object>();
                        SetRibbonKeyTips(dropDownButton.Items, keyTipsForEachTab, keyTipElementLookupForEachTab);
                        continue;
                    }

                    var menuItem = ribbonItem as MenuItem;
                    if (menuItem != null)
                    {
                        CreateRibbonKeyTip(menuItem, keyTipsForAllTabs, keyTipElementLookup);

                        var keyTipsForEachTab = new List<string>();
                        var keyTipElementLookupForEachTab = new Dictionary<string, object>();
                        SetRibbonKeyTips(menuItem.Items, keyTipsForEachTab, keyTipElementLookupForEachTab);
                        continue;
                    }

                    // Combo boxes get a tip, but their items are not visited.
                    var comboBox = ribbonItem as ComboBox;
                    if (comboBox != null)
                    {
                        CreateRibbonKeyTip(comboBox, keyTipsForAllTabs, keyTipElementLookup);
                    }
                }
            }
        }

        private static void CreateRibbonKeyTip(object ribbonItem, IList<string> keyTips, IDictionary<string, object> keyTipElementLookup)
        {
			// Items that are not UIElements, or are not currently Visible, get no tip and take no
			// slot in the lookup.
			UIElement uiElement = ribbonItem as UIElement;
			UIElement element = uiElement;
			if (uiElement == null || element.Visibility != Visibility.Visible)
			{
				return;
			}
			var currentLabel = GetRibbonLabel(ribbonItem);
            var currentKeyTip = KeyTipCreator.GetKeyTip(currentLabel, keyTips);
            // When the computed tip is longer than one character, the element stored under its
            // capital is re-keyed before this one is added.
            if (currentKeyTip.Length > 1)
            {
                UpdateFirstElement(keyTips, currentKeyTip, keyTipElementLookup);
            }

            // Dictionary.Add throws if this tip is already in the scope's lookup.
            keyTipElementLookup.Add(currentKeyTip, ribbonItem);
            SetRibbonKeyTip(ribbonItem, currentKeyTip);
        }

        /// <summary>
        /// Moves the element stored under the capital of keyTip to the first entry of keyTips that
        /// starts with that capital. For example, if the capital is "F", an element is stored under
        /// "F" and keyTips begins with "FI", that element is re-keyed to "FI". Nothing changes when
        /// nothing is stored under the capital.
        /// </summary>
        private static void UpdateFirstElement(IEnumerable<string> keyTips, string keyTip, IDictionary<string, object> keyTipElementLookup)
        {
            var capitalLabel = KeyTipCreator.GetLabelCapital(keyTip);
            var capital = keyTips.FirstOrDefault(kt => kt.StartsWith(capitalLabel));
            
            if (!keyTipElementLookup.ContainsKey(capitalLabel))
            {
                return;
            }

            var element = keyTipElementLookup[capitalLabel];
            keyTipElementLookup.Remove(capitalLabel);
            keyTipElementLookup.Add(capital, element);

            SetRibbonKeyTip(element, capital);
        }

        private static string GetRibbonLabel(object ribbonItem)
        {
            // The application menu's existing KeyTip serves as its label. Headered controls use
            // Header, which must be a string or the cast throws. Any other item throws
            // ArgumentException, which nothing here catches, so Execute stops.
            var appMenu = ribbonItem as ApplicationMenu;
            if (appMenu != null)
            {
                return appMenu.KeyTip;
            }

            var headeredControl = ribbonItem as IHeaderedControl;
            if (headeredControl != null)
            {
                return (string)headeredControl.Header;
            }
            throw new ArgumentException();
        }

        private static void SetRibbonKeyTip(object ribbonItem, string keyTip)
        {
            // A control without IKeyTipedControl shows no tip, although it stays in the lookup.
            var keyTipElement = ribbonItem as IKeyTipedControl;
            if (keyTipElement != null)
            {
                // Split buttons show their tip through SecondaryKeyTip with a downward offset,
                // while other controls use KeyTip shifted left.
                var splitButton = keyTipElement as SplitButton;
                if (splitButton != null)
                {
                    splitButton.SecondaryKeyTip = keyTip;
                    KeyTip.SetMargin((DependencyObject)keyTipElement, new Thickness( 0, 0, 0, -4 ) );
                }
                else
                {
                    keyTipElement.KeyTip = keyTip;
                    KeyTip.SetMargin((DependencyObject)keyTipElement, new Thickness( -6, 0, 0, 0 ) );

                }

                KeyTip.SetVerticalAlignment((DependencyObject)keyTipElement, VerticalAlignment.Bottom);
                KeyTip.SetHorizontalAlignment((DependencyObject)keyTipElement, HorizontalAlignment.Left);
                
            }
        }
    }
}
