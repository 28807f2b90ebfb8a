/*
 * Reorders a field, locator or validation rule of a class while keeping the CscClass model
 * collection and the project tree in step. Each public extension first moves the item in the model
 * collection with project collection-change events suppressed. It then moves the matching tree
 * node by name in the class and, recursively, in every class under its Classes node. Finally it
 * flags the project as modified.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree.Extensions
{
    using System.Linq;

    using Galtarix.ProjectBuilder.Core.ViewModels.Project;
    using Galtarix.Shared.WPF.Classes;

    public static class NodeMover
    {
        private static IProjectViewModel GetProjectViewModel()
        {
            return ServiceLocator.GetService<IProjectViewModel>();
        }

        public static void MoveFieldInClasses(this Class c, string name, int oldIndex, int newIndex)
        {
            // A negative target index makes the call a no-op: neither model nor tree moves, and
            // Modified stays unchanged.
            if (newIndex >= 0)
            {
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = true;
                c.CscClass.Fields.Move(oldIndex, newIndex);
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = false;

                MoveNodeInClasses<BaseField, Fields>(c, name, newIndex);
                GetProjectViewModel().Project.Modified = true;
            }
        }

        public static void MoveLocatorInClasses(this Class c, string name, int oldIndex, int newIndex)
        {
            if (newIndex >= 0)
            {
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = true;
                c.CscClass.Locators.Move(oldIndex, newIndex);
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = false;

                MoveNodeInClasses<Locator, Locators>(c, name, newIndex);
                GetProjectViewModel().Project.Modified = true;
            }
        }

        /// <summary>
        /// Like the field and locator moves, this one sets Project.Modified.
        /// </summary>
        public static void MoveValRuleInClasses(this Class c, string name, int oldIndex, int newIndex)
        {
            if (newIndex >= 0)
            {
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = true;
                c.CscClass.ValidationRules.Move(oldIndex, newIndex);
                GetProjectViewModel().Project.CscProject.SuppressOnCollectionChangedEvents = false;

                MoveNodeInClasses<ValRule, ValRules>(c, name, newIndex);
                GetProjectViewModel().Project.Modified = true;
            }
        }

        private static void MoveNodeInClasses<TNode, TNodes>(
                this Class curClass, 
                string name, 
                int newIndex) 
            where TNode : Node
        {
            // First throws if the class has no child node of type TNodes, and the same happens
            // below if it has no Classes child.
            var itemsNode = curClass.SubNodes.First(sn => sn is TNodes);
            
            // The tree node is found by name, so only the model move uses oldIndex.
            var node = Node.Find<TNode>(itemsNode, name, true);
            itemsNode.SubNodes.Move(itemsNode.SubNodes.IndexOf(node), newIndex);

            // Each nested class gets the same name and newIndex. For example, moving a field named
            // Total to 0 in class A also moves Total to 0 in A's nested classes and in theirs.
            foreach (var classesNode in curClass.SubNodes.First(n => n is Classes).SubNodes)
            {
                ((Class)classesNode).MoveNodeInClasses<TNode, TNodes>(name, newIndex);
            }
        }
    }
}
