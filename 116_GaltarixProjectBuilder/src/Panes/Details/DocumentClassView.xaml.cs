using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.Panes.Details
{
   /// <summary>
   /// Interaction logic for DocumentClassView.xaml
   /// </summary>
   public partial class DocumentClassView : UserControl
   {
      /// <summary>
      /// Layout comes entirely from the XAML; this class adds no behaviour.
      /// </summary>
      public DocumentClassView()
      {
         InitializeComponent();
      }
   }
}
