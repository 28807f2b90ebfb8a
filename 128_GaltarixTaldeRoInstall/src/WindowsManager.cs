using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.Install
{
    public static class WindowsManager
    {
        /// <summary>
        /// A hotfix media carries a patch (.msp) beside the launcher, named in its product information.
        /// </summary>
        public static bool IsHotFixInstall()
        {
            return !string.IsNullOrEmpty(AgilityCommon.ProductInfo.PatchFile);
        }
    }
}
