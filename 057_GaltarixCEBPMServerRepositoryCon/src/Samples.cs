/*
 * Applies class changes from a ClassDiffer to a folder tree on disk, where each class is a
 * directory named after the class somewhere below the root path. Removed classes lose their
 * folder, and their subfolders are lifted to the root first. Renames run in two passes through a
 * temporary folder named after the class Id. If any class was moved, every folder is first
 * flattened to the root and then nested again from the parent links in the new class list.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    class Samples : IClassUpdater
    {
        /// <summary>
        /// Root of the folder tree; every lookup and flatten works below it.
        /// </summary>
        private readonly string _path;

        public Samples(string path)
        {
            _path = path;
        }

        public void Perform(ClassDiffer differ)
        {
            // Each Remove result is resolved against the old class list by Id, and results with no
            // matching old class are skipped.
            foreach (var classInfo in differ.Results.Where(result => result.Action == ClassAction.Remove).ToList()
                .Select(@remove => differ.OldClassInfos.FirstOrDefault(item => item.Id == @remove.ClassId)).Where(classInfo => classInfo != null))
            {
                // The root path is passed as the target, so a removed class's subclasses end up
                // directly under the root.
                DeleteClass(classInfo.Name, _path);
            }

            // Materialized once because both rename passes walk the same list.
            var renamed = differ.Results.Where(result => result.Action == ClassAction.Rename).ToList();

            // First pass: every renamed folder moves to a sibling named after its Id. Parking all
            // of them before any final name is set lets two classes swap names without one folder
            // overwriting the other.
            foreach (var rename in renamed)
            {
                var classInfo = differ.OldClassInfos.FirstOrDefault(item => item.Id == rename.ClassId);
                if (classInfo != null)
                {
                    var docSet = GetFullPath(classInfo.Name);
                    if (!string.IsNullOrEmpty(docSet))
                    {
                        // A leftover folder with the Id name is deleted first so the move does not
                        // fail.
                        var tmpName = Path.Combine(Path.GetDirectoryName(docSet), classInfo.Id);
                        if (Directory.Exists(tmpName))
                            Directory.Delete(tmpName, true);

                        Directory.Move(docSet, tmpName);
                    }
                }
            }

            foreach (var rename in renamed)
            {
                // Second pass looks the class up by Id in the new list and finds its parked folder
                // by that Id.
                var classInfo = differ.NewClassInfos.FirstOrDefault(item => item.Id == rename.ClassId);
                if (classInfo != null)
                {
                    var docSet = GetFullPath(classInfo.Id);
                    if (!string.IsNullOrEmpty(docSet))
                    {
                        var newName = Path.Combine(Path.GetDirectoryName(docSet), classInfo.Name);
                        // An existing folder with the new name is replaced, together with its
                        // contents.
                        if (Directory.Exists(newName))
                            Directory.Delete(newName, true);

                        Directory.Move(docSet, newName);
                    }
                }
            }

            // Any Move result triggers a full restructure rather than moving single folders.
            if (differ.Results.Any(result => result.Action == ClassAction.Move))
            {
                FlattenClasses(_path);
                RebuildClassTree(differ.NewClassInfos);
            }
        }

        private void DeleteClass(string name, string rootPath)
        {
            // No folder found means nothing to delete. Otherwise child folders are moved to
            // rootPath first, so for root/A/B, removing A leaves root/B.
            var fullPath = GetFullPath(name);
            if (string.IsNullOrEmpty(fullPath))
                return;

            foreach (string folder in Directory.GetDirectories(fullPath))
            {
                string newPath = Path.Combine(rootPath, Path.GetFileName(folder));
                if (Directory.Exists(newPath))
                    Directory.Delete(newPath, true);

                Directory.Move(folder, newPath);
            }

            Directory.Delete(fullPath, true);
        }

        private string GetFullPath(string name)
        {
            // The name is used as a search pattern over all depths, and the first match wins if
            // several folders share the name.
            var pathInfos = Directory.GetDirectories(_path, name, SearchOption.AllDirectories);
            return pathInfos.Length > 0 ? pathInfos[0] : null;
        }

        /// <summary>
        /// Depth first: children are handled before their parent is tested for emptiness. For
        /// root/A/B/file, B moves to root/B, A is left empty and is deleted. Folders directly under
        /// the root stay where they are.
        /// </summary>
        private void FlattenClasses(string currentPath)
        {
            foreach (string folder in Directory.GetDirectories(currentPath))
            {
                FlattenClasses(folder);
                if (IsDirectoryEmpty(folder))
                    Directory.Delete(folder);
                else if (currentPath != _path)
                {
                    string newPath = Path.Combine(_path, Path.GetFileName(folder));
                    if (Directory.Exists(newPath))
                        Directory.Delete(newPath, true);

                    Directory.Move(folder, newPath);
                }
            }
        }

        private void RebuildClassTree(List<ClassInfo> classes)
        {
            foreach (var classInfo in classes)
            {
                if (!string.IsNullOrEmpty(classInfo.Name))
                {
                    // Classes without a name or without a folder are skipped.
                    var docSet = GetFullPath(classInfo.Name);
                    if (!string.IsNullOrEmpty(docSet))
                    {
                        var folders = new List<string>();
                        var parentPath = string.Empty;
                        var tmpClassInfo = classInfo;
                        // Walks up the parent chain. It stops at a parent with an empty name,
                        // which stands for the root, or at the first ancestor whose folder exists.
                        // Ancestors with no folder are collected so that they can be created.
                        // Example: C's parent B has no folder, and B's parent has an empty name,
                        // so folders becomes [B], B is created under the root and C moves to
                        // root/B/C.
                        while (true)
                        {
                            var parent = classes.FirstOrDefault(item => item.Id == tmpClassInfo.Parent);
                            if (parent == null)
                                break;

                            if (string.IsNullOrEmpty(parent.Name))
                            {
                                parentPath = _path;
                                break;
                            }

                            parentPath = GetFullPath(parent.Name);
                            if (!string.IsNullOrEmpty(parentPath))
                                break;

                            folders.Insert(0, parent.Name);
                            tmpClassInfo = parent;
                        }

                        parentPath = Path.Combine(parentPath, Path.Combine(folders.ToArray()));
                        if (!Directory.Exists(parentPath))
                            Directory.CreateDirectory(parentPath);

                        parentPath = Path.Combine(parentPath, classInfo.Name);
                        // A plain string comparison; if the folder is already in place it is not
                        // moved.
                        if (docSet != parentPath)
                        {
                            if (Directory.Exists(parentPath))
                                Directory.Delete(parentPath, true);

                            Directory.Move(docSet, parentPath);
                        }
                    }
                }
            }
        }

        private bool IsDirectoryEmpty(string path)
        {
            // True when the folder holds neither files nor subfolders.
            return !Directory.EnumerateFileSystemEntries(path).Any();
        }
    }
}
