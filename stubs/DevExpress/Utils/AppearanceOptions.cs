// Stand-in for DevExpress.Utils.AppearanceOptions: which settings of an appearance are used.

namespace DevExpress.Utils
{
    public class AppearanceOptions
    {
        public bool UseFont { get; set; }

        public bool UseImage { get; set; }
    }
}
