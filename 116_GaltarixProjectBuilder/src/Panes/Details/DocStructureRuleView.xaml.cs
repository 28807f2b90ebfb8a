/*
 * Drives a detail pane that edits one document structure rule taken from the DataContext. A combo
 * box selection change and a DataContext change both refill the list with one entry: the scripted
 * rule if there is one, otherwise the standard rule. One button localizes the standard rule's
 * error description and another updates the script's method list. The numeric text box handlers
 * reject typed or pasted text that contains non-numeric characters.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Panes.Details
{
   /// <summary>
   /// Interaction logic for DocStructureRuleView.xaml
   /// </summary>
   public partial class DocStructureRuleView : UserControl
   {
      public DocStructureRuleView()
      {
         InitializeComponent();
      }

      private void CbLocSelectionChanged(object sender, SelectionChangedEventArgs e)
      {
         if (DataContext == null)
         {
            return;
         }

         // The list is cleared first so that after each refill it holds only the current rule.
         DocStructureRuleList.Items.Clear();

         IDocStructureRule docStructureRule = (IDocStructureRule)DataContext;
         if (docStructureRule.TheDocStructureRuleScript != null)
         {
            DocStructureRuleList.Items.Add(docStructureRule.TheDocStructureRuleScript);
         }
         else
         {
            DocStructureRuleList.Items.Add(docStructureRule.TheDocStructureRuleStandard);
         }
      }

      private void UserControlDataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
      {
         if (!(DataContext is IDocStructureRule))
         {
            return;
         }

         DocStructureRuleList.Items.Clear();

         IDocStructureRule docStructureRule = (IDocStructureRule)DataContext;
         if (docStructureRule.TheDocStructureRuleScript != null)
         {
            DocStructureRuleList.Items.Add(docStructureRule.TheDocStructureRuleScript);
         }
         else
         {
            DocStructureRuleList.Items.Add(docStructureRule.TheDocStructureRuleStandard);
         }
      }

      private void BtnLocalizeClick(object sender, RoutedEventArgs e)
      {
         if (!(DataContext is IDocStructureRule))
         {
            return;
         }

         var docStructureRule = (IDocStructureRule)DataContext;
         // Does nothing when the rule has no standard part.
         docStructureRule.TheDocStructureRuleStandard?.LocalizeStandardDocStructureRuleErrDesc();
      }

      // Event handler for mouse event onto button
      private void ButtonClick(object sender, RoutedEventArgs e)
      {
         if (!(DataContext is IDocStructureRule))
         {
            return;
         }

         IDocStructureRule docStructureRule = (IDocStructureRule)DataContext;

         // Is selected iten corresponding to script or standard
         if (docStructureRule.TheDocStructureRuleScript != null)
         {
            // Only for scripting method
            docStructureRule.TheDocStructureRuleScript.UpdateMethodList();
         }
      }

      //only allow numbers for drs min max tb's
      private void UIElement_OnPreviewTextInput(object sender, TextCompositionEventArgs e)
      {
         // Setting Handled stops the text from reaching the text box. char.IsNumber also accepts
         // Unicode numerals such as '½' but rejects '-' and '.', so signs and decimals cannot be
         // typed.
         e.Handled = !AreAllValidNumericChars(e.Text);
         base.OnPreviewTextInput(e);
      }
      // Use the DataObject.Pasting Handler 
      private void MyTextBox_Pasting(object sender, DataObjectPastingEventArgs e)
      {
         // Pasted data with no string form is cancelled outright, and a string is cancelled if any
         // character fails the numeric check.
         if (e.DataObject.GetDataPresent(typeof(string)))
         {
            string text = (string)e.DataObject.GetData(typeof(string));
            if (!AreAllValidNumericChars(text))
            {
               e.CancelCommand();
            }
         }
         else{
            e.CancelCommand();
         }
      }
      private bool AreAllValidNumericChars(string str)
      {
         // All returns true for an empty string, so empty input passes.
         return str.All(char.IsNumber);
      }
   }
}
