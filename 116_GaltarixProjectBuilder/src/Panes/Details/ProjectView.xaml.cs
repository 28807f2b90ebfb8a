/*
 * Displays a project's type and category in labels once a ProjectInfo is assigned, and hides the
 * path row.
 */
using System.Windows.Controls;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.Base;

namespace Galtarix.ProjectBuilder.Panes.Details
{
   /// <summary>
   /// Interaction logic for ProjectView.xaml
   /// </summary>
   public partial class ProjectView : UserControl
   {
     private ProjectInfo projectInfo;

     public ProjectView()
      {
         InitializeComponent();

         projectInfo = null;
      }

     public ProjectInfo ProjectInfo
     {
        get
        {
           return projectInfo;
        }
        set
        {
           // Null is ignored, so the last assigned project stays displayed and the property cannot
           // be cleared back to null.
           if (value == null)
              return;

           projectInfo = value;
           SetNewInformation();
        }
     }

     private void SetNewInformation()
     {
       ValueProjType.Content = projectInfo.ProjectType.ToString();
       ValueProjCategory.Content = projectInfo.CategoryId.Name;
       
        LabelProjType.Visibility = System.Windows.Visibility.Visible;
        ValueProjType.Visibility = System.Windows.Visibility.Visible;

        LabelProjCategory.Visibility = System.Windows.Visibility.Visible;
        ValueProjCategory.Visibility = System.Windows.Visibility.Visible;
             
        // Path is not supported
        LabelProjPath.Visibility = System.Windows.Visibility.Hidden;
        // Hidden rather than Collapsed keeps the path row's layout space, so the rows around it do
        // not shift.
        ValueProjPath.Visibility = System.Windows.Visibility.Hidden;
     }
   }
}
