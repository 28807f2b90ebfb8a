namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    using System;

    /// <summary>
    /// Shows or hides the pane of the given view model type.
    /// </summary>
    public class SetUiVisibilityMessage : MessageBase
    {
        public SetUiVisibilityMessage(Type viewModelType, bool isVisible)
        {
            ViewModelType = viewModelType;
            IsVisible = isVisible;
        }

        public Type ViewModelType { get; }

        public bool IsVisible { get; }
    }
}
