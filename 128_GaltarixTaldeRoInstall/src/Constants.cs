namespace Galtarix.TaldeRo.Install
{
    public static class Constants
    {
        public const string ResourceFileName = "Galtarix.TaldeRo.Install.Resources.InstallResources";

        // The add-ons, as named to the user and as their registry subkeys under the product's
        // AddOns key.
        public const string SharePoint = "SharePoint";
        public const string Crm = "CRM";
        public const string Trim = "TRIM";
    }
}
