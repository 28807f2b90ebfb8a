// Stand-in for Infragistics.Win.IUIElementCreationFilter: a filter that a control calls around making the parts of
// one of its drawn parts. The controls of this stand-in make such parts only where a filter or draw filter asks them.
namespace Infragistics.Win
{
    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);

        bool BeforeCreateChildElements(UIElement parent);
    }
}
