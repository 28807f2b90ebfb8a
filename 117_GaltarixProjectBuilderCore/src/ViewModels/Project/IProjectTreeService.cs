/*
 * Declares two project tree contracts. IProjectTreeSelection is a service holding the selected
 * nodes along with the selected class, folder, parent and type, and whether all selected items
 * share a parent or type. ISelectionConditions is a group of parameterless checks on what the
 * current selection allows.
 */
using System;
using System.Collections.Generic;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Project
{
    public interface IProjectTreeSelection : IService
    {
        bool IsCut { get; set; }
        List<INode> SelectedItems { get; set; }
        object SelectedParent { get; }
        IClass SelectedClass { get; }
        IFolder SelectedFolder { get; }
        INode SelectedItem { get; }
        Type SelectedType { get; }
        bool SelectedHaveSameParent { get; }
        bool SelectedHaveSameType { get; }
        void ClearProjectTreeSelection();
        /// <summary>
        /// Calls that omit forceSelection pass false.
        /// </summary>
        void Select(INode item, bool forceSelection = false);
        void SetSelectedClass(IClass oClass);
        string GetFieldGroupName(INode selectedNode);
    }


    public interface ISelectionConditions
    {
        bool CanAddNodesToSelectedFolderNode();
        bool CanAddNodesToSelectedClassNode();
        bool CanImportAsNewToSelectedNode();
        bool CanAddNodesToSelectedFieldGroup();
        bool CanAddNodesToSelectedLocatorNode();
        bool IsMultiSelection();
        bool CanInsertDerivedField();
    }
}
