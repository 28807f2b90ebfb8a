// Stand-in for Provider of the maker's licensing library Galtarix.Mailroom.Licensing, which the
// scheduler's InitSchedulerObject calls by reflection for the licence facts it hands to the
// extraction processes. The facts are kept by the product layer (LicenseInfoProvider).
namespace Galtarix.Mailroom.Licensing
{
    public static class Provider
    {
        public static new string ToString()
        {
            return Galtarix.Transformation.Product.LicenseInfoProvider.ToString();
        }
    }
}
