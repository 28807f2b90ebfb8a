// Stand-in for WPF's System.Windows.Controls.ValidationRule (PresentationFramework), for running only: the type that
// the view model contracts' members name.
namespace System.Windows.Controls
{
    public abstract class ValidationRule
    {
    }
}
