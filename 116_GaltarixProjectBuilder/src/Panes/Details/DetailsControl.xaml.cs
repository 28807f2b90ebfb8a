/*
 * A details pane that shows the current Project and tree selection by making one sub-view visible
 * and binding it to the selected node, or by showing a "no items" message. Changes to either
 * dependency property, Project or SelectedItems, funnel into UpdateDetails. UpdateDetails picks
 * designer or runtime mode from the project builder view model found through ServiceLocator, then
 * dispatches on node type to a Show method. Each Show method calls HideAll first and then reveals
 * and binds its own view. Multiple selections of one type go either to a field-groups view or to a
 * multi-selection view model that is reused and diffed while it stays compatible. The constructor
 * hosts a Windows Forms ActiveX tree grid when not running in a designer.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.Memphis.TreeGrid;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using AxMpsTreeGrid = Galtarix.Memphis.TreeGrid.AxMpsTreeGrid;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    public partial class DetailsControl : UserControl
    {
        /// <summary>
        /// Registered in the static constructor with a null default; any change of value re-runs
        /// UpdateDetails.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ProjectProperty;
        /// <summary>
        /// Holds the tree selection as a List; only assigning a different list reference raises the
        /// change callback, so adding to or removing from the same list in place does not refresh
        /// the pane.
        /// </summary>
        public static readonly System.Windows.DependencyProperty SelectedItemsProperty;

        /// <summary>
        /// Registers both dependency properties with null defaults, wiring each to its change
        /// callback; both callbacks end in UpdateDetails.
        /// </summary>
        static DetailsControl()
        {
            var projectPropMetadata = new FrameworkPropertyMetadata(null, ProjectPropertyChanged);
            var selectionPropMetadata = new FrameworkPropertyMetadata(null,
                SelectedItemsPropertyChanged);

            ProjectProperty = DependencyProperty.Register("Project", typeof(Project),
                typeof(DetailsControl), projectPropMetadata);

            SelectedItemsProperty = DependencyProperty.Register("SelectedItems",
                typeof(List<INode>), typeof(DetailsControl), selectionPropMetadata);
        }

        /// <summary>
        /// WPF bindings call SetValue directly and skip this wrapper, so refresh logic belongs in
        /// the change callback, not in the setter.
        /// </summary>
        public virtual Project Project
        {
            get { return (Project) this.GetValue(ProjectProperty); }
            set { this.SetValue(ProjectProperty, value); }
        }

        public virtual List<INode> SelectedItems
        {
            get { return (List<INode>) this.GetValue(SelectedItemsProperty); }
            set { this.SetValue(SelectedItemsProperty, value); }
        }

        /// <summary>
        /// Fires on any new Project value, including null, which UpdateDetails turns into the "no
        /// items" message.
        /// </summary>
        private static void ProjectPropertyChanged(
            DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var ctrl = (DetailsControl) d;

            ctrl.UpdateDetails();
        }

        /// <summary>
        /// Shares its behaviour with the Project callback, so selection and project changes follow
        /// the same refresh path.
        /// </summary>
        private static void SelectedItemsPropertyChanged(
            DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var ctrl = (DetailsControl) d;

            ctrl.UpdateDetails();
        }

        /// <summary>
        /// Rebuilds the pane from Project and SelectedItems; the order of checks decides which view
        /// wins.
        /// </summary>
        private void UpdateDetails()
        {
            // A null selection leaves the current view as it is, while an empty list clears it to
            // the message further down.
            if (SelectedItems == null)
            {
                return;
            }

            // Mode is Designer unless a view model is registered and reports IsDesigner false, so
            // a missing service falls back to Designer.
            var viewModel = ServiceLocator.GetService<IProjectBuilderViewModel>();

            var applicationMode = ((viewModel != null) && !viewModel.IsDesigner) ?
                ApplicationViewMode.Runtime : ApplicationViewMode.Designer;

            // Null for an empty selection; it can also be null when the list holds a null element.
            var firstNode = SelectedItems.Any() ? SelectedItems[0] : null;
            
            // A missing project or an empty selection always ends in the message, in either mode.
            if ((Project == null) || !SelectedItems.Any())
            {
                ShowNothing();
                return;
            }

            if (applicationMode == ApplicationViewMode.Designer)
            {
                // In a single selection the first matching type test wins, so a node implementing
                // several of these interfaces gets the view of the earliest one in this chain.
                if (SelectedItems.Count == 1)
                {
                    if (firstNode == null)
                    {
                        ShowNothing();
                    }
                    else if (firstNode is Project)
                    {
                        ShowProject(firstNode as Project);
                    }
                    else if (firstNode is IClasses)
                    {
                        ShowClasses(firstNode);
                    }
                    else if (firstNode is IProjectClass)
                    {
                        ShowProjectClass(firstNode as IProjectClass);
                    }
                    else if (firstNode is IDocumentClass)
                    {
                        ShowDocumentClass(firstNode as DocumentClass);
                    }
                    else if (firstNode is IFolder)
                    {
                        ShowFolder(firstNode as IFolder);
                    }
                    else if (firstNode is IFields)
                    {
                        ShowFields(firstNode);
                    }
                    else if (firstNode is IFieldGroup)
                    {
                        ShowFieldGroup(firstNode as IFieldGroup);
                    }
                    else if (firstNode is ISimpleField)
                    {
                        ShowSimpleField(firstNode as ISimpleField);
                    }
                    else if (firstNode is IFolderField)
                    {
                        ShowFolderField(firstNode as FolderField);
                    }
                    else if (firstNode is ITableField)
                    {
                        ShowTableField(firstNode as ITableField);
                    }
                    else if (firstNode is ILocators)
                    {
                        ShowLocators(firstNode as ILocators);
                    }
                    else if (firstNode is ILocator)
                    {
                        ShowLocator(firstNode as ILocator);
                    }
                    else if (firstNode is IValRules)
                    {
                        ShowValRules(firstNode as IValRules);
                    }
                    else if (firstNode is ISingleFieldValRule)
                    {
                        ShowValRuleSingle(firstNode as ISingleFieldValRule);
                    }
                    else if (firstNode is IMultiFieldValRule)
                    {
                        ShowValRuleMulti(firstNode as IMultiFieldValRule);
                    }
                    else if (firstNode is IInstructions)
                    {
                        ShowInstructions(firstNode as IInstructions);
                    }
                    else if (firstNode is IFolderStructureRules)
                    {
                        ShowFolderStructureRules(firstNode as IFolderStructureRules);
                    }
                    else if (firstNode is IDocStructureRules)
                    {
                        ShowDocStructureRules(firstNode as IDocStructureRules);
                    } 
                    else if (firstNode is IDocStructureRule)
                    {
                        ShowDocStructureRule(firstNode as IDocStructureRule);
                    }
                    else if (firstNode is IFolderStructureRule)
                    {
                        ShowFolderStructureRule(firstNode as IFolderStructureRule);
                    }
                    else
                    {
                        // Node types not listed above get the plain message.
                        HideAll();
                        this.noItemsMessage.Visibility = Visibility.Visible;
                    }
                }
                else
                {
                    // Multi-selection needs the exact same runtime type for every item, not just a
                    // shared interface; for example, two SimpleField items and one FolderField
                    // item show the message. A uniform selection of any type other than the four
                    // handled below matches neither branch and leaves the visible view unchanged.
                    if (firstNode != null && SelectedItems.TrueForAll(itm => itm.GetType() == firstNode.GetType()))
                    {
                        if (firstNode.GetType() == typeof(FieldGroup))
                        {
                            // The first selected group becomes the data context; the whole
                            // selection supplies the fields.
                            ShowFieldGroups(firstNode, SelectedItems);
                        }
                        else if (firstNode.GetType() == typeof(SimpleField) || firstNode.GetType() == typeof(FolderField) || firstNode.GetType() == typeof(DocumentClass))
                        {
                            // Items are cast to IMultiSelectable so one shared multi-selection
                            // view can edit all of them together.
                            ShowMultiselection(SelectedItems
                                .ToList()
                                .ConvertAll(nd => (IMultiSelectable)nd));
                        }
                    }
                    else
                    {
                        HideAll();
                        this.noItemsMessage.Visibility = Visibility.Visible;
                    }
                }
            }
            else if (applicationMode == ApplicationViewMode.Runtime)
            {
                // In runtime mode the selected node only decides between the message and the
                // project view; the project shown comes from the DataContext's ProjectViewModel,
                // and if the DataContext is not one the view stays as it was.
                if (firstNode == null)
                {
                    ShowNothing();
                }
                else
                {
                    var projectViewModel = this.DataContext as ProjectViewModel;

                    if (projectViewModel != null)
                    {
                        ShowProject(projectViewModel.Project);
                    }
                }
            }
        }

        /// <summary>
        /// Flattens the direct SimpleField children of every selected group into one list, in
        /// selection order; groups holding 2 and 3 simple fields give a list of 5. Other child
        /// types, including subclasses of SimpleField, are left out by the exact type test.
        /// </summary>
        private void ShowFieldGroups(INode node, List<INode> fieldGroups)
        {
            HideAll();

            this.MyFieldGroupsView.Visibility = Visibility.Visible;
            this.MyFieldGroupsView.Margin = new Thickness(0);

            var fields = new List<INode>();

            foreach (var fieldGroup in fieldGroups)
            {
                fields.AddRange(fieldGroup.SubNodes.Where(nd => nd.GetType() == typeof (SimpleField)));
            }

            this.MyFieldGroupsView.DataContext = node;
            this.MyFieldGroupsView.Update(fields);
        }

        /// <summary>
        /// Forwards to whichever of the three list-style views is currently visible; the optional
        /// filters are passed through unchanged.
        /// </summary>
        public void RefreshMultiselection(
            IList<string> onlyThesePropertyNames = null,
            IList<object> forOnlyTheseOwnerObjects = null)
        {
            if (MyFieldsView.Visibility == Visibility.Visible)
            {
                MyFieldsView.RefreshMultiselection(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
            }

            if (MyClassesView.Visibility == Visibility.Visible)
            {
                MyClassesView.RefreshMultiselection(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
            }

            if (MyMultiSelection.Visibility == Visibility.Visible)
            {
                MyMultiSelection.RefreshMultiselection(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
            }
        }

        /// <summary>
        /// Reads the default of the IsInDesignMode metadata for FrameworkElement, which gives a
        /// design-mode check without needing an instance.
        /// </summary>
        public DetailsControl()
        {
            var dpd = System.ComponentModel.DependencyPropertyDescriptor.FromProperty(System.ComponentModel.DesignerProperties.IsInDesignModeProperty,
                                                                                      typeof(FrameworkElement));

            var metadata = dpd.Metadata;

            var isInDesignMode = (bool)metadata.DefaultValue;

            if (!isInDesignMode)
            {
                // The ActiveX grid and its saved state are created before InitializeComponent, so
                // the control exists once the host element is built.
                _mpsTGrid = new AxMpsTreeGrid();
                _mpsTGrid.OcxState = ((System.Windows.Forms.AxHost.State)(Galtarix.ProjectBuilder.Properties.Resources.ResourceManager.GetObject("MpsTreeGrid.OcxState")));
            }

            InitializeComponent();

            if (!isInDesignMode)
            {
                // Comes after InitializeComponent because the named host element is only assigned
                // there; CreateControl forces the underlying window handle to be created now.
                this.host.Child = _mpsTGrid;
                _mpsTGrid.CreateControl();
            }

            // The pane starts with every view collapsed and no message until a property change
            // arrives.
            HideAll();
        }

        /// <summary>
        /// Stays null in design mode, so any use of it must allow for that case.
        /// </summary>
        private readonly AxMpsTreeGrid _mpsTGrid;

        internal void ShowNothing()
        {
            this.HideAll();

            this.noItemsMessage.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// ProjectInfo comes from the Project dependency property, not from p; in runtime mode p
        /// comes from the view model, so the two can differ.
        /// </summary>
        internal void ShowProject(Project p)
        {
            this.HideAll();
            MyProjectView.ProjectInfo = Project.ProjectInfo;
            this.MyProjectView.Visibility = Visibility.Visible;
            this.MyProjectView.Margin = new Thickness(0);
            // Clearing before assigning makes the bindings re-evaluate even when p is the object
            // already bound, since setting the same reference raises no change.
            this.MyProjectView.DataContext = null;
            this.MyProjectView.DataContext = p;
        }
        
        /// <summary>
        /// Lists only direct children whose runtime type is exactly DocumentClass.
        /// </summary>
        internal void ShowClasses(INode node)
        {
            this.HideAll();
            this.MyClassesView.Visibility = Visibility.Visible;
            this.MyClassesView.Margin = new Thickness(0);

            this.MyClassesView.DataContext = node;
            var children = node.SubNodes.Where(nd => nd.GetType() == typeof(DocumentClass)).ToList();
            MyClassesView.Update(children);
        }

        /// <summary>
        /// Expects a non-empty list, since nodes[0] is read; UpdateDetails only calls this with two
        /// or more items.
        /// </summary>
        internal void ShowMultiselection(List<IMultiSelectable> nodes)
        {
            this.HideAll();
            this.MyMultiSelection.Visibility = Visibility.Visible;
            this.MyMultiSelection.Margin = new Thickness(0);

            // The existing view model is reused only while it stays compatible with the new first
            // node; this works because HideAll leaves MyMultiSelection's DataContext in place.
            if (MyMultiSelection.DataContext is MultiSelectionViewModel &&
                (MyMultiSelection.DataContext as MultiSelectionViewModel).IsCompatibleWith(nodes[0]))
            {
                var msVm = MyMultiSelection.DataContext as MultiSelectionViewModel;

                // Diffs old against new: with old A, B, C and new B, C, D, A is removed and D is
                // appended.
                var toAdd = nodes.Except(msVm.Nodes).ToList();
                var toRemove = msVm.Nodes.Except(nodes).ToList();

                msVm.Remove(toRemove);
                msVm.Append(toAdd);

                msVm.SelectAll();
                msVm.Refresh();
                msVm.SelectAll();
                // A second refresh follows: a full one when several nodes were added, one limited
                // to that owner object when exactly one was added, and none when nothing was
                // added.
                if (toAdd.Count > 1)
                {
                    msVm.Refresh();
                }
                else if (toAdd.Count == 1)
                {
                    msVm.Refresh(null, new object[] { toAdd[0] });
                }

                SetMultiselectIcon(msVm, nodes);
            }
            else
            {
                // An incompatible or missing view model is replaced by a fresh one; its icon is
                // set before it is bound.
                var msVm = new MultiSelectionViewModel(nodes);
                SetMultiselectIcon(msVm, nodes);
                MyMultiSelection.DataContext = msVm;
                msVm.SelectAll();
            }
        }
        
        /// <summary>
        /// Chooses the list icon from the exact type of the first node; any other type sets the
        /// icon to null.
        /// </summary>
        private static void SetMultiselectIcon(MultiSelectionViewModel vm, IList<IMultiSelectable> nodes)
        {
            string msIcon = null;
            if (nodes[0].GetType() == typeof(DocumentClass))
            {
                msIcon = @"pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeClasses.png";
            }
            else if (nodes[0].GetType() == typeof(FolderField))
            {
                msIcon = @"pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";
            }
            else if (nodes[0].GetType() == typeof(SimpleField))
            {
                msIcon = @"pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";
            }
            vm.ListTypeIcon = msIcon;
        }

        internal void ShowDocumentClass(DocumentClass c)
        {
            this.HideAll();
            this.MyDocumentClassView.Visibility = Visibility.Visible;
            this.MyDocumentClassView.Margin = new Thickness(0);

            this.MyDocumentClassView.DataContext = null;
            this.MyDocumentClassView.DataContext = c;
        }

        /// <summary>
        /// Binds the parent node cast to Project, not the class node itself, so the view edits the
        /// owning project; a parent of another type makes the cast throw.
        /// </summary>
        internal void ShowProjectClass(IProjectClass c)
        {
            this.HideAll();
            this.MyProjectClassView.Visibility = Visibility.Visible;
            this.MyProjectClassView.Margin = new Thickness(0);
            var p = (Project)((INode)c).Parent;
            this.MyProjectClassView.DataContext = null;
            this.MyProjectClassView.DataContext = p;
        }

        internal void ShowFolder(IFolder f)
        {
            this.HideAll();
            this.MyFolderView.Visibility = Visibility.Visible;
            this.MyFolderView.Margin = new Thickness(0);

            this.MyFolderView.DataContext = null;
            this.MyFolderView.DataContext = f;
        }

        /// <summary>
        /// If any direct child is a FieldGroup, the list gathers the SimpleField children of every
        /// group; otherwise it takes the direct FolderField children. Groups holding 1 and 4 simple
        /// fields give 5 items, and any loose FolderField next to those groups is not listed.
        /// </summary>
        internal void ShowFields(INode fieldsNode)
        {
            this.HideAll();
            this.MyFieldsView.Visibility = Visibility.Visible;
            this.MyFieldsView.Margin = new Thickness(0);

            this.MyFieldsView.DataContext = fieldsNode;

            List<INode> children = new List<INode>();
            if (fieldsNode.SubNodes.Any(nd => nd.GetType() == typeof(FieldGroup)))
            {
                var fieldGroups = fieldsNode.SubNodes.Where(nd => nd.GetType() == typeof(FieldGroup));
                foreach (var fgNode in fieldGroups)
                {
                    children.AddRange(fgNode.SubNodes.Where(nd => nd.GetType() == typeof(SimpleField)));
                }
            }
            else
            {
                children = fieldsNode.SubNodes.Where(nd => nd.GetType() == typeof(FolderField)).ToList();
            }

            MyFieldsView.Update(children);
        }

        /// <summary>
        /// Lists direct children whose exact type is SimpleField or FolderField.
        /// </summary>
        internal void ShowFieldGroup(INode node)
        {
            this.HideAll();
            this.MyFieldGroupView.Visibility = Visibility.Visible;
            this.MyFieldGroupView.Margin = new Thickness(0);

            this.MyFieldGroupView.DataContext = node;

            var children = node.SubNodes.Where(nd => nd.GetType() == typeof(SimpleField) || nd.GetType() == typeof(FolderField)).ToList();
            this.MyFieldGroupView.Update(children);
        }

        internal void ShowSimpleField(ISimpleField sf)
        {
            this.HideAll();
            // Reads the Project property, not the field, so Project must be non-null;
            // UpdateDetails guarantees this, but any other caller must ensure it too.
            this.MySimpleFieldView.IsKtmProjectBuilder = !Project.IsDatabaseProject;
            this.MySimpleFieldView.Visibility = Visibility.Visible;
            this.MySimpleFieldView.Margin = new Thickness(0);

            this.MySimpleFieldView.DataContext = null;
            this.MySimpleFieldView.DataContext = sf;
        }

        internal void ShowFolderField(FolderField ff)
        {
            this.HideAll();
            this.MyFolderFieldView.IsKtmProjectBuilder = !Project.IsDatabaseProject;
            this.MyFolderFieldView.Visibility = Visibility.Visible;
            this.MyFolderFieldView.Margin =new Thickness(0);

            this.MyFolderFieldView.DataContext = null;
            this.MyFolderFieldView.DataContext = ff;
        }

        internal void ShowTableField(ITableField tf)
        {
            this.HideAll();
            this.MyTableFieldView.IsKtmProjectBuilder = !Project.IsDatabaseProject;
            this.MyTableFieldView.Visibility = Visibility.Visible;
            this.MyTableFieldView.Margin = new Thickness(0);
            
            this.MyTableFieldView.DataContext = null;
            this.MyTableFieldView.DataContext = tf;
        }

        /// <summary>
        /// A locator collection node has no view of its own and shows only the message.
        /// </summary>
        internal void ShowLocators(ILocators ls)
        {
            this.HideAll();
            this.noItemsMessage.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// The locator view is fed through Update rather than bound through DataContext.
        /// </summary>
        internal void ShowLocator(ILocator l)
        {
            this.HideAll();
            this.MyLocatorView.Visibility = Visibility.Visible;
            this.MyLocatorView.Margin = new Thickness(0);
            this.MyLocatorView.DataContext = null;
            this.MyLocatorView.Update(l);
        }

        /// <summary>
        /// Validation rule collections likewise show only the message.
        /// </summary>
        internal void ShowValRules(IValRules vrs)
        {
            this.HideAll();
            this.noItemsMessage.Visibility = Visibility.Visible;
        }

        internal void ShowValRuleSingle(ISingleFieldValRule vr)
        {
            this.HideAll();
            this.MySingleFieldValRuleView.Visibility = Visibility.Visible;
            this.MySingleFieldValRuleView.Margin = new Thickness(0);
            this.MySingleFieldValRuleView.DataContext = null;
            this.MySingleFieldValRuleView.DataContext = vr;
        }

        internal void ShowValRuleMulti(IMultiFieldValRule vr)
        {
            this.HideAll();
            this.MyMultiFieldValRuleView.Visibility = Visibility.Visible;
            this.MyMultiFieldValRuleView.Margin = new Thickness(0);
            this.MyMultiFieldValRuleView.DataContext = null;
            this.MyMultiFieldValRuleView.DataContext = vr;
        }

        /// <summary>
        /// Document structure rule collections show only the message.
        /// </summary>
        internal void ShowDocStructureRules(IDocStructureRules drrs)
        {
            this.HideAll();
            this.noItemsMessage.Visibility = Visibility.Visible;
        }

        internal void ShowDocStructureRule(IDocStructureRule drr)
        {
            this.HideAll();
            this.MyDocStructureRuleView.Visibility = Visibility.Visible;
            this.MyDocStructureRuleView.Margin = new Thickness(0);
            this.MyDocStructureRuleView.DataContext = null;
            this.MyDocStructureRuleView.DataContext = drr;
        }

        /// <summary>
        /// Folder structure rule collections show only the message.
        /// </summary>
        internal void ShowFolderStructureRules(IFolderStructureRules drrs)
        {
            this.HideAll();
            this.noItemsMessage.Visibility = Visibility.Visible;
        }

        internal void ShowFolderStructureRule(IFolderStructureRule drr)
        {
            this.HideAll();
            this.MyFolderStructureRuleView.Visibility = Visibility.Visible;
            this.MyFolderStructureRuleView.Margin = new Thickness(0);
            this.MyFolderStructureRuleView.DataContext = null;
            this.MyFolderStructureRuleView.DataContext = drr;
        }

        internal void ShowInstructions(IInstructions ins)
        {
            this.HideAll();
            this.MyInstructionsView.Visibility = Visibility.Visible;
            this.MyInstructionsView.Margin = new Thickness(0);
            this.MyInstructionsView.DataContext = null;
            this.MyInstructionsView.DataContext = ins;
        }

        /// <summary>
        /// Collapses every view and clears most data contexts so no stale object stays bound. The
        /// classes, fields, field-group and field-groups views keep their data contexts, and so
        /// does the multi-selection view, whose reuse depends on it.
        /// </summary>
        private void HideAll()
        {
            this.MyMultiSelection.Visibility = Visibility.Collapsed;
            this.MyProjectView.Visibility = Visibility.Collapsed;
            this.MyFolderView.Visibility = Visibility.Collapsed;
            this.MyFolderFieldView.Visibility = Visibility.Collapsed;
            this.MyClassesView.Visibility = Visibility.Collapsed;
            this.MyDocumentClassView.Visibility = Visibility.Collapsed;
            this.MyProjectClassView.Visibility = Visibility.Collapsed;
            this.MyFieldsView.Visibility = Visibility.Collapsed;
            this.MyFieldGroupView.Visibility = Visibility.Collapsed;
            this.MyFieldGroupsView.Visibility = Visibility.Collapsed;
            this.MySimpleFieldView.Visibility = Visibility.Collapsed;
            this.MyTableFieldView.Visibility = Visibility.Collapsed;
            this.MyLocatorView.Visibility = Visibility.Collapsed;
            this.MySingleFieldValRuleView.Visibility = Visibility.Collapsed;
            this.MyMultiFieldValRuleView.Visibility = Visibility.Collapsed;
            this.MyDocStructureRuleView.Visibility = Visibility.Collapsed;
            this.MyFolderStructureRuleView.Visibility = Visibility.Collapsed;
            this.MyInstructionsView.Visibility = Visibility.Collapsed;

            this.MyProjectView.DataContext = null;
            this.MyFolderView.DataContext = null;
            this.MyFolderFieldView.DataContext = null;
            this.MyDocumentClassView.DataContext = null;
            this.MyProjectClassView.DataContext = null;
            this.MySimpleFieldView.DataContext = null;
            this.MyTableFieldView.DataContext = null;
            // The locator view is emptied through Update as well, since that is how it receives
            // its node.
            this.MyLocatorView.Update(null);
            this.MyLocatorView.DataContext = null;
            this.MySingleFieldValRuleView.DataContext = null;
            this.MyMultiFieldValRuleView.DataContext = null;
            this.MyDocStructureRuleView.DataContext = null;
            this.MyFolderStructureRuleView.DataContext = null;
            this.MyInstructionsView.DataContext = null;

            // The message is hidden too, so callers that want it must set it visible after this
            // call.
            this.noItemsMessage.Visibility = Visibility.Collapsed;
        }
    }
}
