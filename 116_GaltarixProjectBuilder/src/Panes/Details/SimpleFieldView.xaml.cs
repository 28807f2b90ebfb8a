/*
 * Detail pane for a simple field. Its IsKtmProjectBuilder flag shows or hides the
 * interactive-modules group and three checkboxes, and its link button runs the field's locator
 * command.
 */
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Converters;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Panes.Details
{
   /// <summary>
   /// Interaction logic for SimpleFieldView.xaml
   /// </summary>
   public partial class SimpleFieldView : UserControl
   {
      private bool isKtmProjectBuilder;

      public SimpleFieldView()
      {
         InitializeComponent();
         // The flag defaults to true, but SetGroupVisibility is not called here, so the controls
         // keep their XAML visibility until the property is set.
         isKtmProjectBuilder = true;
      }

      public bool IsKtmProjectBuilder
      {
         get
         {
            return isKtmProjectBuilder;
         }
         set
         {
            isKtmProjectBuilder = value;

            SetGroupVisibility();
         }
      }

      private void SetGroupVisibility()
      {
         
         var converter = new BoolToVisibilityConverter();
         // One converted Visibility value is applied to all four controls, so they always appear
         // or disappear together.
         var visibility = (Visibility)converter.Convert(isKtmProjectBuilder, typeof(Visibility), null, null);
         
         GroupInterActiveModules.Visibility = visibility;
         chkUseForStatistics.Visibility = visibility;
         
         chkRequireConfirmation.Visibility = visibility;
         chkAlwaysValid.Visibility = visibility;
      }
      
      private void Url_Click(object sender, RoutedEventArgs e)
      {
         if (DataContext == null)
         {
            return;
         }

         // The DataContext must also be an IClassField, because the locator command lives there;
         // the command runs with a null parameter.
         ISimpleField field = (ISimpleField)DataContext;
         ((IClassField)field).GotoLocatorCommand.Execute(null);
      }
   }
}
