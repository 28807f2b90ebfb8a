using System;

namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// Interface linking the high-level calls to save a project to the TA- specific functions from TransformationDesigner.Utils.TransformationDocSetHelper
    /// </summary>
    public interface IDocSetFuncs
    {

        /// <summary>
        /// Open a training set
        /// </summary>
        /// <param name="basepath">The save path of the project</param>
        /// <returns>A docset object</returns>
        Object OpenDocSet(string basepath);

        /// <summary>
        /// Save a training set
        /// </summary>
        /// <param name="docSet">A docset object</param>
        void SaveDocSet(Object docSet);

        /// <summary>
        /// Rename a class in the training set
        /// </summary>
        /// <param name="docSet">The training set</param>
        /// <param name="oldName">The old class name</param>
        /// <param name="newName">The new class name</param>
        void RenameDocSetClass(Object docSet, string oldName, string newName);

        /// <summary>
        /// Delete a class from the training set
        /// </summary>
        /// <param name="docSet">The training set</param>
        /// <param name="className">The class name to delete</param>
        void DeleteDocSetClass(Object docSet, string className);
    }
}
