namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Product upgrade service interface. Used to check for version. 
    /// </summary>
    public interface IProductUpgradeService
    {
        /// <summary>
        /// availableVersion is always assigned, as required for out parameters, even when false is
        /// returned.
        /// </summary>
        bool CheckForProductUpgrade(string tdVersion, out string availableVersion);
        void KickOffUpgrade();
    }
}
