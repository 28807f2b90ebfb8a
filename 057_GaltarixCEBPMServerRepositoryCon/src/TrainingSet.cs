/*
 * Applies class removals and renames from a ClassDiffer to a training document set through the
 * IDocSetFuncs callbacks. Renames use two passes through the class Id, as in the folder version,
 * so swapped names do not collide. The set is saved once after the removals and again after the
 * renames. Move results are not handled here.
 */
using System;
using System.Linq;
using System.Collections.Generic;

using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    class TrainingSet : IClassUpdater
    {
        private readonly string _path;
        private readonly IDocSetFuncs _docSetCallbacks;
        /// <summary>
        /// Cache for the opened document set. It is filled lazily by DocSet, so the set is opened
        /// at most once for each instance.
        /// </summary>
        private object _docSet;

        public TrainingSet(string path, IDocSetFuncs docSetCallbacks)
        {
            _path = path;
            _docSetCallbacks = docSetCallbacks ?? throw new ArgumentNullException("docSetCallbacks");
        }

        /// <summary>
        /// The first access opens the set at _path, and later accesses reuse that same object.
        /// </summary>
        private object DocSet => _docSet ?? (_docSet = _docSetCallbacks.OpenDocSet(_path));

        public void Perform(ClassDiffer differ)
        {
            foreach (var classInfo in differ.Results.Where(result => result.Action == ClassAction.Remove).ToList()
                .Select(@remove => differ.OldClassInfos.FirstOrDefault(item => item.Id == @remove.ClassId)).Where(classInfo => classInfo != null))
            {
                _docSetCallbacks.DeleteDocSetClass(DocSet, classInfo.Name);
            }
            // The removals are saved before the renames start.
            _docSetCallbacks.SaveDocSet(DocSet);

            var renamed = differ.Results.Where(result => result.Action == ClassAction.Rename).ToList();

            // First pass: each old name becomes the class Id. Results with no matching old class
            // are skipped.
            foreach (var classInfo in renamed.Select(rename => differ.OldClassInfos.FirstOrDefault(item => item.Id == rename.ClassId)).Where(classInfo => classInfo != null))
            {
                _docSetCallbacks.RenameDocSetClass(DocSet, classInfo.Name, classInfo.Id);
            }

            // Second pass: each Id becomes the new name taken from the new class list.
            foreach (var classInfo in renamed.Select(rename => differ.NewClassInfos.FirstOrDefault(item => item.Id == rename.ClassId)).Where(classInfo => classInfo != null))
            {
                _docSetCallbacks.RenameDocSetClass(DocSet, classInfo.Id, classInfo.Name);
            }
            _docSetCallbacks.SaveDocSet(DocSet);
        }
    }
}
