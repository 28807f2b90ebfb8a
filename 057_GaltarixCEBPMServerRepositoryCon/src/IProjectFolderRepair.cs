/*
 * Public contract that updates classes under a base path, given a project file's bytes, its
 * ProjectType and document set callbacks.
 */
using System;
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    public interface IProjectFolderRepair
    {
        void UpdateClasses(String basePath, byte[] projectFile, ProjectType projectType, IDocSetFuncs docSetCallbacks);
    }
}
