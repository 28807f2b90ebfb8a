using System;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Source control (check out, check in) of TransConf projects
    /// </summary>
    public interface ISourceControlService
    {
        /// <summary>
        /// Check out a TransConf project (make it editable for the current user by locking it for all others)
        /// </summary>
        /// <param name="projectInfo">Projekt to make editable</param>
        /// <returns>Project info</returns>
        ProjectInfo CheckOutProject(ProjectInfo projectInfo);

        /// <summary>
        /// Check in a (locked) TransConf project (make it readable for the current user, locked for all others)
        /// Do not use - not supported
        /// </summary>
        /// <param name="projectInfo">Projekt to make readable</param>
        /// <returns>Project info</returns>
        [Obsolete]
        ProjectInfo CheckInProject(ProjectInfo projectInfo);
        
        /// <summary>
        /// Check in a (locked) TransConf project (make it readable for the current user, locked for all others)
        /// </summary>
        /// <param name="projectInfo">Projekt to make readable</param>
        /// <param name="comment">Comment</param>
        /// <returns></returns>
        ProjectInfo CheckInProject(ProjectInfo projectInfo, string comment);

        /// <summary>
        /// Undo a check out (make it readable for everyone)
        /// </summary>
        /// <param name="projectInfo">Project to make readable</param>
        /// <returns>Project info</returns>
        ProjectInfo UndoCheckOutProject(ProjectInfo projectInfo);
    }
}
