/*
 * Registers the control as the one IClassificationResultsService in the ServiceLocator and
 * rebuilds the per-page confidence columns of a grid view from the first document in the view
 * model's result list. Refresh removes every column past the first two, then adds one column per
 * page confidence. Each added column gets a cell template that passes its index to a converter,
 * and a header template chosen by classifier type. A static registration counter shared by all
 * instances lets the finalizer remove the service only when no later instance has replaced it. A
 * drag handler resets any column dragged below 60 wide to 60.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Converters;
using Galtarix.ProjectBuilder.Core.ClassificationResults.Model;
using Galtarix.ProjectBuilder.Core.ViewModels.ClassificationResults;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Services;
using Binding = System.Windows.Data.Binding;

namespace Galtarix.ProjectBuilder.Panes.ClassificationResults
{
    public partial class ClassificationResultsControl : UserControl, IClassificationResultsService
    {
        public ClassificationResultsControl()
        {
            this.InitializeComponent();

            this.FriendlyName = this.GetType().Name;

            // Any earlier registration, possibly from another instance, is replaced so the locator
            // resolves to this newest control.
            if (ServiceLocator.ContainsService(typeof(IClassificationResultsService)))
            {
                ServiceLocator.RemoveService<IClassificationResultsService>();
            }

            ServiceLocator.AddService<IClassificationResultsService>(this);
            // Each instance takes the next counter value. For example, two controls created in
            // turn get ids 1 and 2, and only the second one's finalizer will remove the service.
            this.registrationId = ++lastRegistrationId;

            // Passing true for handledEventsToo lets this handler see header resize drags even
            // after the thumb has marked the event handled.
            this.PageConfidencesList.AddHandler(System.Windows.Controls.Primitives.Thumb.DragDeltaEvent, new System.Windows.Controls.Primitives.DragDeltaEventHandler(this.Thumb_DragDelta), true);

            
        }

        ~ClassificationResultsControl()
        {
            // Runs on the finalizer thread at an unpredictable time; the service is only removed
            // when no newer control has registered since this one.
            if (lastRegistrationId == this.registrationId)
                ServiceLocator.RemoveService<IClassificationResultsService>();
        }

        private static volatile int lastRegistrationId;

        private readonly int registrationId;

        /// <summary>
        /// The ContentPresenter binds with no path, so it binds to the row item through
        /// IndexToPageConfidenceObjectConverter with the column index as parameter, and it renders
        /// the result with the shared result template.
        /// </summary>
        private static DataTemplate CreateResultCellTemplate(int index, DataTemplate resultTemplate)
        {
            var presenter = new FrameworkElementFactory(typeof(ContentPresenter));
            presenter.SetBinding(ContentPresenter.ContentProperty,
                new Binding {Converter = new IndexToPageConfidenceObjectConverter(), ConverterParameter = index});
            presenter.SetValue(ContentPresenter.ContentTemplateProperty, resultTemplate);
            return new DataTemplate {VisualTree = presenter};
        }

        /// <summary>
        /// Only drags of a thumb whose templated parent is a GridViewColumnHeader are handled, so
        /// other thumbs inside the list are ignored.
        /// </summary>
        private void Thumb_DragDelta(object sender, System.Windows.Controls.Primitives.DragDeltaEventArgs e)
        {
            System.Windows.Controls.Primitives.Thumb t = e.OriginalSource as System.Windows.Controls.Primitives.Thumb;
            if (t == null)
                return;
            GridViewColumnHeader column = t.TemplatedParent as GridViewColumnHeader;
            if (column == null)
                return;

            if (column.Column.ActualWidth < 60)
                column.Column.Width = 60;
        }

        public string FriendlyName { get; private set; }
        public void Clear()
        {
            // The first two columns are fixed. With 5 columns the loop runs for i = 5, 4 and 3,
            // removing the column at index 2 each time and leaving two.
            int nr = this.PageConfidencesGrid.Columns.Count;
            if (nr > 2)
            {
                for (int i = nr; i > 2; i--)
                    this.PageConfidencesGrid.Columns.Remove(this.PageConfidencesGrid.Columns[2]);

            }
        }

        public void Refresh()
        {
            ClassificationResultsViewModel vm = this.DataContext as ClassificationResultsViewModel;
            // Columns are built from the first result only, so the current item is moved to the
            // first entry before it is read. With no view model or an empty list the method
            // returns before Clear, and the existing columns stay.
            vm?.ClassificationResults.MoveCurrentToFirst();
            var pc = (vm?.ClassificationResults.CurrentItem as ClassificationResultDocumentViewModel);
            if (pc == null)
                return;
            this.Clear();
            var pageconfidences = pc.PageConfidences;
            for (int i = 0; i < pageconfidences.Count; i++)
            {
                var pageconfidence = pageconfidences.ElementAt(i);
                // Page_i is both the header name and the sort key passed to SortListCommand. For
                // example, the third column is Page_2, and its header shows the 1-based page
                // number pageconfidence.Page + 1.
                string propname = "Page_" + i;
                var col = new GridViewColumn
                {
                    Header = new GridViewColumnHeader
                    {
                        Content = ClassificationResultsControl_lng.Page +" "+ (pageconfidence.Page + 1),
                        Command = vm?.SortListCommand,
                        CommandParameter = propname,
                        Name = propname
                    },
                    CellTemplate = CreateResultCellTemplate(i,
                        (DataTemplate) this.PageConfidencesList.TryFindResource("ResultColumnTemplate"))
                };
                // Image and Content classifiers get their own header templates, and any other type
                // falls back to PageConfidenceHeader. TryFindResource yields null for a missing
                // key, which leaves the header template unset.
                switch (pageconfidence.Type)
                {
                    case Core.ViewModels.ClassificationResults.Types.eClassifierType.Image:
                        col.HeaderTemplate = (DataTemplate) this.TryFindResource("PageConfidenceHeaderImage");
                        break;
                    case Core.ViewModels.ClassificationResults.Types.eClassifierType.Content:
                        col.HeaderTemplate = (DataTemplate) this.TryFindResource("PageConfidenceHeaderContent");
                        break;
                    default:
                        col.HeaderTemplate = (DataTemplate) this.TryFindResource("PageConfidenceHeader");
                        break;
                }
                this.PageConfidencesGrid.Columns.Add(col);
            }

            

        }
    }
}
