/*
 * Shows two linked trees: repository categories on one side and the projects of the selected
 * category on the other. On Loaded the category tree is built, fetching subcategories recursively,
 * and the working or default category is preselected. Selecting a category fills the project tree
 * with one node per project type, each holding its projects, and each project holding its
 * versions. Selecting a project or version node sets SelectedProject, which raises
 * ChangedSelection and updates the unlock button and read-only image. The unlock button tries a
 * regular unlock, offers a forced one on failure, and then reloads the list and reselects the
 * project by name. SelectedCategory records which category's projects are shown, so repeated
 * selections of the same node do not reload.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.OEM;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    /// Interaction logic for CategoriesControl.xaml
    /// </summary>
    public partial class CategoriesControl
    {
        /// <summary>
        /// Index of the grid column that holds the project tree, used by SetProjectsVisibility.
        /// </summary>
        private const int PROJECT_COL_INDEX = 1;
        
        // Use-Case 1145861: default category name and id
        private const string DEFAULT_CATEGORY_ID = "201F370CA5164F76ADDD8EEEFF666AF7";
        /// <summary>
        /// BuildCategoryTree treats a top-level category as the default one when either its id
        /// equals the id constant above or its name equals this text.
        /// </summary>
        private const string DEFAULT_CATEGORY_NAME = "Default Category";

        /// <summary>
        /// Raised from OnSelectionChanged with null event args; listeners read SelectedProject for
        /// the new value.
        /// </summary>
        public event EventHandler ChangedSelection;
        /// <summary>
        /// Raised on any double-click in the project tree, whatever node is under the mouse;
        /// listeners are expected to read SelectedProject.
        /// </summary>
        public event EventHandler ProjectDoubleClick;

        /// <summary>
        /// Backing field for SelectedProject.
        /// </summary>
        private ProjectInfo _selectedProject;
        public ProjectInfo SelectedProject { 
            get { return _selectedProject; }
            private set
            {
                // The event and button updates run only when the new value differs by !=, so
                // assigning the same project again does nothing.
                if (value != _selectedProject)
                {
                    _selectedProject = value;
                    OnSelectionChanged();
                }
            }
        }

        /// <summary>
        /// Category whose projects are currently listed. It is set only after AddProjectsByCategory
        /// gets past its error handlers, and RefreshControl clears it to force a reload.
        /// </summary>
        public CategoryIdentity SelectedCategory { get; private set; }

        /// <summary>
        /// Read only when the category tree is built in Loaded, so callers must set it before the
        /// control loads. When true, an extra "All" root with a null id is added.
        /// </summary>
        public bool ShowAllCategories { private get; set; }
        
        /// <summary>
        /// Taken from the service locator once at construction. UserControl_Loaded skips populating
        /// when it is null.
        /// </summary>
        private readonly IRepositoryConnector _connector;
        /// <summary>
        /// Filled at the start of BuildCategoryTree so that GetCategoryNode can preselect the
        /// matching node while the tree is being created.
        /// </summary>
        private CategoryIdentity _workingCategory;

        /// <summary>
        /// Control for SelectProjectDialog
        /// </summary>
        public CategoriesControl()
        {
            // Until a project is chosen, the unlock button stays disabled and the read-only marker
            // stays hidden; OnSelectionChanged updates both afterwards.
            InitializeComponent();
            UnlockButton.IsEnabled = false;
            ReadOnlyImage.Visibility = Visibility.Hidden;
            // Both clicks on project nodes and version nodes arrive here and become
            // SelectedProject.
            TreeViewProjects.SelectedItemChanged += Item_Selected;
            _connector = ServiceLocator.GetService<IProjectBuilderViewModel>().ProjectRepositoryConnector;

            ShowAllCategories = false;
        }

        public void SetProjectsVisibility(Visibility value)
        {
            ProjectsLabel.Visibility = value;
            TreeViewProjects.Visibility = value;
            UnlockButton.Visibility = value;
            ReadOnlyImage.Visibility = value;
            // The Auto width lets the project column size itself to its content instead of keeping
            // a fixed share of the grid.
            GridMain.ColumnDefinitions[PROJECT_COL_INDEX].Width = new GridLength(1, GridUnitType.Auto);
        }

        /// <summary>
        /// Reloads the project list for the selected category after an unlock attempt and reselects
        /// the same project, so its lock state is read again.
        /// </summary>
        private void RefreshControl()
        {
            var selectedProject = TreeViewProjects.SelectedItem as TreeViewItem;

            if (selectedProject == null)
            {
                return;
            }
            
            var projectName = GetProjectName(selectedProject);
            // Clearing SelectedCategory defeats the reference check in UpdateProjects, so the
            // project list is reloaded even though the category node has not changed.
            SelectedCategory = null;
            UpdateProjects(TreeViewCategories);

            if (string.IsNullOrEmpty(projectName))
            {
                return;
            }
            
            // The lookup is by name only. When several nodes share the name, the first one found
            // wins, scanning the type groups in order.
            var projects = GetAllProjectItems(projectName);
            var project = projects.FirstOrDefault();

            if(project == null)
            {
                return;
            }

            project.IsSelected = true;

            // Expanding the parent makes the reselected project visible when it is nested under a
            // type group.
            if (project.Parent != null)
            {
                if (project.Parent is TreeViewItem)
                {
                    ((TreeViewItem)project.Parent).IsExpanded = true;
                }
            }
        }

        /// <summary>
        /// Returns an empty string when the item has no ProjectInfo tag, for example a type group
        /// or the empty-list placeholder.
        /// </summary>
        private static string GetProjectName(TreeViewItem selectedProject)
        {
            var projectInfo = selectedProject.Tag as ProjectInfo;
            var projectName = string.Empty;

            if(projectInfo != null)
            {
                projectName = projectInfo.Name;
            }

            return projectName;
        }

        /// <summary>
        /// Walks every top-level node, normally one per project type, and collects at most one
        /// match from each.
        /// </summary>
        private IEnumerable<TreeViewItem> GetAllProjectItems(string toFind)
        {
            var list = new List<TreeViewItem>();
            foreach (var projectInfoNode in TreeViewProjects.Items)
            {
                var subnode = GetSubItems((TreeViewItem)projectInfoNode, toFind);
                if (subnode != null)
                {
                    list.Add(subnode);
                }
            }
            return list;
        }
        
        /// <summary>
        /// A depth-first search that returns the first node whose ProjectInfo name equals toFind.
        /// Children without a ProjectInfo tag, such as version nodes, are neither matched nor
        /// searched.
        /// </summary>
        private static TreeViewItem GetSubItems(TreeViewItem treeViewItem, string toFind)
        {
            var project = treeViewItem.Tag as ProjectInfo;
            if (project != null && project.Name == toFind)
            {
                return treeViewItem;
            }

            foreach (var item in treeViewItem.Items)
            {
                var childItem = item as TreeViewItem;
                if (childItem != null)
                {
                    var projectInfo = childItem.Tag as ProjectInfo;

                    if(projectInfo != null)
                    {
                        if (projectInfo.Name == toFind)
                        {
                            return childItem;
                        }

                        var subnode = GetSubItems(childItem, toFind);
                        if (subnode != null)
                        {
                            return subnode;
                        }                        
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Loads the root categories, then shows the projects of whichever category ends up
        /// selected.
        /// </summary>
        private void PopulateControls()
        {
            var categories = new List<CategoryIdentity>();
            try
            {
                categories = _connector.GetTotalAgilityCategoryService().GetCategories().ToList();
            }
            catch (Exception exc)
            {
                // The message box appears first. The finally block still runs after the return
                // below, so it adds the "No Categories" placeholder, but UpdateProjects is
                // skipped.
                var dialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();
                string errorMessage = string.Format(CategoryNameDialog_lng.ErrorGetCategories, exc.Message);
                dialogService.ShowMessageBox(errorMessage, MessageBoxButton.OK,MessageBoxImage.Error);
                return;
            }
            finally
            {
                if (categories.Count == 0)
                {
                    // The placeholder is added as a bare CategoryIdentity, not a TreeViewItem.
                    // UpdateProjects therefore finds no TreeViewItem selection and loads nothing
                    // for it.
                    var noCategoriesItem = new CategoryIdentity(string.Empty, "No Categories");
                    TreeViewCategories.Items.Add(noCategoriesItem);
                }
                else
                {
                    BuildCategoryTree(categories);
                }
            }
            UpdateProjects(TreeViewCategories);
        }

        /// <summary>
        /// Rebuilds the category roots. Preselection happens in two stages: GetCategoryNode selects
        /// the working category, and the default category is used only if nothing ends up selected.
        /// </summary>
        private void BuildCategoryTree(IEnumerable<CategoryIdentity> categories)
        {
            _workingCategory = _connector.GetTotalAgilityCategoryService().GetWorkingCategory();

            TreeViewCategories.Items.Clear();
            TreeViewItem defaultCategoryTreeItem = null;

            // The "All" node is added before the real categories, so it appears at the top of the
            // tree.
            if (ShowAllCategories)
            {
                var allItem = new CategoryIdentity(null, "All");
                var all = GetCategoryNode(allItem);
                TreeViewCategories.Items.Add(all);
            }

            foreach (var category in categories)
            {
                //Create the category node again by recursion with alle subcategories...
                var treeViewCategoryItem = GetCategoryNode(category);
                TreeViewCategories.Items.Add(treeViewCategoryItem);
                // Use-Case 1145861: remember the DefaultCategory node
                if (category.Id == DEFAULT_CATEGORY_ID || category.Name == DEFAULT_CATEGORY_NAME)
                {
                    // Only root-level categories are checked here, so a default category nested
                    // under another root is not picked up.
                    defaultCategoryTreeItem = treeViewCategoryItem;
                }
            }
            // When neither the working category nor the default category matches, nothing is
            // preselected, and UpdateProjects later returns without loading projects.
            if (TreeViewCategories.SelectedItem == null && defaultCategoryTreeItem != null)
            {
                // Use-Case 1145861: Select the DefaultCategory node if 
                // no other node is already selected
                defaultCategoryTreeItem.IsSelected = true;
            }
        }

        /// <summary>
        /// Builds the node for one category and, recursively, for all of its subcategories, marking
        /// the working category as selected.
        /// </summary>
        private TreeViewItem GetCategoryNode(CategoryIdentity category)
        {
            //This is the name of the category
            var treeViewItem = new TreeViewItem {Tag = category, Header = category.Name};
                        
            if (_workingCategory != null)
            {
                if (category.Id == _workingCategory.Id)
                {
                    treeViewItem.IsSelected = true;
                }
            }
            
            //If the category doesn't have a subItem we can now return the categoryItem without it.
            if (category.SubCategories == null || category.SubCategories.Count <= 0)
                return treeViewItem;

            // SubCategories is only used to decide whether children exist; the actual children are
            // fetched again from the service by this category's id, one call per non-leaf node.
            var subCategories = _connector.GetTotalAgilityCategoryService().GetCategories(category.Id);

            //For each subCategory that we have we need to generate a node for that specific subCategory...
            foreach (var subCategory in subCategories)
            {
                var subTreeViewItem = GetCategoryNode(subCategory);
                //this will expand all subcontrols if there is a selected item (or a item that has expanded childs) in one of the subhierarchies.
                //note that GetCategoryNode could return also a expanded control...
                if (subTreeViewItem.IsSelected || subTreeViewItem.IsExpanded)
                {
                    // Expansion spreads upward through the recursion. If the working category C
                    // lies under B, which lies under A, then C is selected, B expands because C is
                    // selected, and A expands because B is expanded.
                    treeViewItem.IsExpanded = true;
                }

                treeViewItem.Items.Add(subTreeViewItem);
            }

            return treeViewItem;
        }
        
        private void UnlockButton_OnClick(object sender, RoutedEventArgs e)
        {
            UnlockProject();
        }

        private void UnlockProject()
        {
            // The button is enabled only when SelectedProject is non-null, locked and not
            // read-only, so SelectedProject is assumed to be set here.
            try
            {
                //Only unlock project when locked.
                //You don't want to accidentally unlock projects that others are editing right this very moment
                if (_connector.GetProjectLockerService().IsLocked(SelectedProject.Identity) &&  !RegularUnlockProject())
                {
                    //unable to unlock project, lets see if the user wants to force unlock.
                    if(!UserWantsForceUnlock())
                    {
                        return;
                    }
                    // Errors from the forced unlock are reported inside ForceUnlockProject, so
                    // control always reaches RefreshControl.
                    ForceUnlockProject();
                }
            }
            catch (RepositoryException repoExc)
            {
                // A missing project shows a fixed text; other repository errors show the repository's message.
                if (repoExc.Error == RepositoryError.ErrorProjectDoesNotExist)
                {
                    // A missing project gets a fixed text; any other repository error shows the
                    // repository's own message.
                    ServiceLocator.GetService<IProjectBuilderDialogService>().ShowMessageBox(CategoryNameDialog_lng.ErrorProjectDoesNotExist, MessageBoxButton.OK, MessageBoxImage.Error);
                }
                else
                {
                    ServiceLocator.GetService<IProjectBuilderDialogService>().ShowMessageBox(repoExc.Message, MessageBoxButton.OK, MessageBoxImage.Error);
                }
            }
            // Runs on success, on failure and after a declined force-unlock, so the list always
            // shows current lock states afterwards.
            RefreshControl();
        }

        /// <summary>
        /// Repository errors show the repository message and any other failure shows a generic
        /// text. Nothing is rethrown to the caller.
        /// </summary>
        private void ForceUnlockProject()
        {
            try
            {
                _connector.GetProjectLockerService().ForceUnlock(SelectedProject.Identity);
            }
            catch (RepositoryException repoExc)
            {
                ServiceLocator.GetService<IProjectBuilderDialogService>().ShowMessageBox(repoExc.Message, MessageBoxButton.OK, MessageBoxImage.Error);
            }
            catch (Exception)
            {
                ServiceLocator.GetService<IProjectBuilderDialogService>().ShowMessageBox(CategoryNameDialog_lng.MessageCouldNotUnlockProject, MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        private static bool UserWantsForceUnlock()
        {
            var result = ServiceLocator.GetService<IProjectBuilderDialogService>().ShowMessageBox(CategoryNameDialog_lng.QuestionForceUnlockProject, MessageBoxButton.YesNo, MessageBoxImage.Question);

            var forceUnlock = result == MessageBoxResult.Yes;
            return forceUnlock;
        }

        /// <summary>
        /// Any exception counts as failure, which sends UnlockProject on to the force-unlock
        /// question.
        /// </summary>
        private bool RegularUnlockProject()
        {
            try
            {
                _connector.GetProjectLockerService().Unlock(SelectedProject.Identity);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// The sender must be the category TreeView; for any other sender nothing happens.
        /// </summary>
        private void UpdateProjects(object sender)
        {
            var categoryTreeView = sender as TreeView;

            if (categoryTreeView == null)
            {
                return;
            }
            
            var categoryTreeViewItem = categoryTreeView.SelectedItem as TreeViewItem;

            if (categoryTreeViewItem == null)
            {
                // Root items can be unselected when "all" is not shown...
                return;
            }

            var categoryIdentity = categoryTreeViewItem.Tag as CategoryIdentity;
            // Category identities are compared by reference, so reselecting the same node does not
            // reload the project list. AddProjectsByCategory sets SelectedCategory once
            // loading succeeds.
            if (categoryIdentity is CategoryIdentity && categoryIdentity != SelectedCategory)
            {
                // Only reached when the selected node carries a CategoryIdentity. Placeholder or
                // untagged nodes load nothing.
                AddProjectsByCategory(categoryIdentity);
            }
        }
        
        /// <summary>
        /// Replaces the project tree with the projects of the given category. The old items are
        /// cleared first, so a failure leaves only the empty-list placeholder.
        /// </summary>
        private void AddProjectsByCategory(CategoryIdentity categoryId)
        {
            TreeViewProjects.Items.Clear();
            ICollection<ProjectInfo> projects = null;

            try
            {
                // When the connection check fails, projects stays null. The placeholder is shown,
                // and SelectedCategory is still set below.
                if (ServiceLocator.GetService<BarracudaLogon>().CheckConnection())
                {
                    // This uses a connector fetched from the service locator again, rather than
                    // the field captured at construction.
                    var connector = ServiceLocator.GetService<IProjectBuilderViewModel>().ProjectRepositoryConnector;
                    var projectInformationService = connector.GetProjectInformationService();
                    projects = projectInformationService.GetProjectsByCategory(categoryId.Id);
                }
                else
                {
                    MessageBox.Show(CategoryNameDialog_lng.MessageLostConnection, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Error);
                }
            }
            catch (RepositoryException exc)
            {
                string message;
                switch (exc.Error)
                {
                    case RepositoryError.ErrorDataBaseConnectionError:
                        message = CategoryNameDialog_lng.ErrorAccessingDatabase;
                        break;
                    
                    case RepositoryError.ErrorAuthenticationError:
                    case RepositoryError.ErrorAuthorizationError:
                        message = exc.Message;
                        break;
                    
                    default:
                        message = CategoryNameDialog_lng.ERROR_ReceiveNoProjects;
                        break;
                }
                // On these error paths the method returns before setting SelectedCategory, so
                // selecting the same category again retries the load.
                MessageBox.Show(message, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Error);
                TreeViewProjects.Items.Add(GetEmptyTreeViewItem());
                return;
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Error);
                TreeViewProjects.Items.Add(GetEmptyTreeViewItem());
                return;
            }

            if (projects != null && projects.Count > 0)
            {
                // Type groups are built only when at least one project exists. An empty category
                // shows just the placeholder.
                CreateSubNodesForProjectTypes(projects);
            }
            else
            {
                TreeViewProjects.Items.Add(GetEmptyTreeViewItem());
            }
            // Recording the category here makes UpdateProjects skip reloading while the same node
            // stays selected.
            SelectedCategory = categoryId;
        }

        private void CreateSubNodesForProjectTypes(ICollection<ProjectInfo> projects)
        {
            // We need to display all project types, even if there are no projects to display
            foreach (ProjectType projectType in Enum.GetValues(typeof(ProjectType)))
            {
                // We don't wan't to display surface templates
                if (projectType == ProjectType.SurfaceTemplate)
                {
                    continue;
                }
                // Every remaining project type gets a group, in the order Enum.GetValues returns
                // them, even when its count is zero.
                var subNode = GetSubNodeByType(projects, projectType);
                TreeViewProjects.Items.Add(subNode);
            }
        }

        /// <summary>
        /// A placeholder node with no Tag. Selecting it makes UpdateProjects set SelectedProject to
        /// null.
        /// </summary>
        private TreeViewItem GetEmptyTreeViewItem()
        {
            var treeViewItem = new TreeViewItem() { Header = CategoryNameDialog_lng.ListEmpty };
            return treeViewItem;
        }

        /// <summary>
        /// Builds one type group whose header shows the type and its project count, with the
        /// projects of that type sorted by name as children.
        /// </summary>
        private TreeViewItem GetSubNodeByType(IEnumerable<ProjectInfo> list, ProjectType projectType)
        {
            var node = new TreeViewItem();
            var listSubNodes = list.Where(p => p.ProjectType == projectType).OrderBy(p => p.Name);

            var header = GetHeaderByProjectType(projectType, listSubNodes.Count());
            node.Header = header;
            //Header click shouldn't make the treeViewItem focusable,
            //otherwise the scrollbars are broken if you try to scroll while mouse over the project type
            //(see DVCORE-26198)
            node.Focusable = false;

            //Set the automation ID to find the item in a UI test.
            AutomationProperties.SetAutomationId(node, string.Format("ProjectLoadControl_{0}", projectType));

            //For each of the subNodes that match the projectType add a subNode containing the projectName.
            foreach (var subNode in listSubNodes)
            {
                // Each project node also fetches its own versions from the repository, so building
                // the tree costs one service call per project.
                var subTreeViewItem = GetSubNodeByProject(subNode);
                node.Items.Add(subTreeViewItem);
            }

            return node;
        }

        /// <summary>
        /// Creates a project node tagged with its ProjectInfo and one child per version, newest
        /// first.
        /// </summary>
        private TreeViewItem GetSubNodeByProject(ProjectInfo projectInfo)
        {
            //The subnode is the name of the project and sits within the projectType
            var treeViewItem = new TreeViewItem { Tag = projectInfo, Header = GetHeaderByProjectInfo(projectInfo) };

            // Set the automation ID to find the item in a UI test.
            AutomationProperties.SetAutomationId(treeViewItem, string.Format("ProjectLoadControl_{0}_{1}", projectInfo.ProjectType, projectInfo.Name));

            var versions = _connector.GetProjectInformationService().GetProjectVersions(projectInfo.Identity);
            // After sorting in descending order the newest version comes first. For versions 1, 2
            // and 3 the children read 3, 2, 1.
            versions = versions.OrderByDescending(v => v).ToList();
            var maxVersion = versions.Max();
            //Create a subitem for each version.
            foreach (var version in versions)
            {
                // The header is formatted with the invariant culture, so the decimal separator is
                // always a dot. The decimal Tag is what UpdateSelectedProject uses to recognise a
                // version node.
                var versionTreeViewItem = new TreeViewItem() { Header = version.ToString(CultureInfo.InvariantCulture), Tag = Convert.ToDecimal(version) };
                //Only the latest version can be chosen...
                if (version != maxVersion)
                {
                    // In the 3, 2, 1 example only "3" stays enabled; "2" and "1" are shown but
                    // cannot be selected.
                    versionTreeViewItem.IsEnabled = false;
                }
                treeViewItem.Items.Add(versionTreeViewItem);
            }
            treeViewItem.IsExpanded = false;
            return treeViewItem;
        }

        /// <summary>
        /// The header reads the type name and count, for example "Type (3)" for three projects.
        /// </summary>
        private StackPanel GetHeaderByProjectType(ProjectType projectType, int projectsCount)
        {
            var stackPanel = new StackPanel { Orientation = Orientation.Horizontal };
            var textBlock = new TextBlock
            {
                Text = string.Format("{0} ({1})", projectType, projectsCount),
                VerticalAlignment = VerticalAlignment.Center
            };
            stackPanel.Children.Add(textBlock);
            return stackPanel;
        }

        private StackPanel GetHeaderByProjectInfo(ProjectInfo projectInfo)
        {
            var stackPanel = new StackPanel { Orientation = Orientation.Horizontal };

            var textBlock = new TextBlock
            {
                Text = projectInfo.Name ?? "",
                VerticalAlignment = VerticalAlignment.Center
            };
            stackPanel.Children.Add(textBlock);
            return stackPanel;
        }

        /// <summary>
        /// Marking the routed event handled keeps the project tree's selection change from bubbling
        /// further to ancestor elements.
        /// </summary>
        private void Item_Selected(object sender, RoutedEventArgs e)
        {
            UpdateSelectedProject(sender);
            e.Handled = true;
        }

        /// <summary>
        /// Categories are populated before this handler is attached. Selections made while the tree
        /// is built therefore do not fire it, and PopulateControls calls UpdateProjects itself
        /// instead.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            if (_connector != null)
            {
                PopulateControls();
            }
            TreeViewCategories.SelectedItemChanged += TreeViewCategories_OnSelectedItemChanged ;
        }

        private void ListBoxCategories_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            UpdateProjects(sender);
        }

        private void ListBoxCategories_KeyUp(object sender, KeyEventArgs e)
        {
            UpdateProjects(sender);
        }
        
        /// <summary>
        /// Maps the selected project-tree node to SelectedProject. A ProjectInfo tag gives the
        /// project itself, a decimal tag gives a copy for that version, and anything else gives
        /// null.
        /// </summary>
        private void UpdateSelectedProject(object sender)
        {
            TreeViewItem selectedTreeViewItem;
            try
            {
                var treeView = sender as TreeView;
                
                if (treeView == null)
                {
                    return;
                }
                
                selectedTreeViewItem = treeView.SelectedItem as TreeViewItem;
            }
            // When a listbox is resetted while the selection changed, if will throw an exception
            // In this case we need to block us out, because we can't compare null as TheItem and the index of null is '-1'.
            // In this case if will be catched by Listbox_SelectedIndexChangedEvent
            catch (InvalidCastException exc)
            {
                Console.WriteLine(exc.Message);
                return;
            }

            if (selectedTreeViewItem == null)
            {
                SelectedProject = null;
                return;
            }
            Type type;
            try
            {
                type = selectedTreeViewItem.Tag.GetType();
            }
            catch (NullReferenceException)
            {
                // A null Tag ends up here, as on type groups and the empty-list placeholder, and
                // clears the selection.
                SelectedProject = null;
                return;
            }

            ProjectInfo selectedProject = null;


            //If item has no subItems (this means Version != 0) we got a non null object
            if (type == typeof(ProjectInfo))
            {
                // A project node was selected, so its ProjectInfo is used unchanged.
                var projectInfoTag = (ProjectInfo)selectedTreeViewItem.Tag;
                selectedProject = projectInfoTag;
            }
            //if the item has subitems (this means V0) we got a decimal type.
            else if (type == typeof(decimal))
            {
                // A version node's parent is always its project node, whose Tag holds the
                // ProjectInfo. The copy carries the chosen version as versionTo.
                var projectInfo = (TreeViewItem) selectedTreeViewItem.Parent;
                var projectInfoContents = (ProjectInfo)projectInfo.Tag;
                
                var versionDecimal = (decimal) selectedTreeViewItem.Tag;
                selectedProject = new ProjectInfo(projectInfoContents, versionTo:versionDecimal);
                
            }

            SelectedProject = selectedProject;
        }

        private void OnSelectionChanged()
        {
            // Listeners are called before the button and marker are updated, but SelectedProject
            // already holds the new value.
            ChangedSelection?.Invoke(this, null);
            UnlockButton.IsEnabled = SelectedProject != null && SelectedProject.Locked && !SelectedProject.ReadOnly;
            // The read-only marker uses Collapsed when off, whereas the constructor hides it with
            // Hidden.
            ReadOnlyImage.Visibility = SelectedProject != null && SelectedProject.ReadOnly ? Visibility.Visible : Visibility.Collapsed;
        }
        
        private void TreeViewProjects_OnMouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            ProjectDoubleClick?.Invoke(this, null);
        }

        private void TreeViewCategories_OnSelectedItemChanged(object sender, RoutedPropertyChangedEventArgs<object> e)
        {
            UpdateProjects(sender);
        }
    }
}
