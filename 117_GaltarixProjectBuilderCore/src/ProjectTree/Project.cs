namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;
    using Galtarix.TransConf.Repository.Interface;

    /// <summary>
    /// The root node of the project tree: the open project, its kind and state.
    /// </summary>
    public class Project : Container
    {
        public Project(CscProject cscProject, string name, ProjectType projectType, bool readOnly)
            : base(name)
        {
            CscProject = cscProject;
            ProjectType = projectType;
            ReadOnly = readOnly;
        }

        public CscProject CscProject { get; }

        public ProjectType ProjectType { get; }

        public bool ReadOnly { get; }

        public bool Modified { get; set; }
    }
}
