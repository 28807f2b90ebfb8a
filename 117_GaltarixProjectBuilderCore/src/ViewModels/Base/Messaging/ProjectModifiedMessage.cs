namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    /// <summary>
    /// Tells that the open project was changed (a benchmark saved or deleted in it).
    /// </summary>
    public class ProjectModifiedMessage : MessageBase
    {
    }
}
