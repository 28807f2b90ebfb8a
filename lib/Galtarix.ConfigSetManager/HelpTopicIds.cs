namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// The help topics that the configuration set screens open through the product.
    /// </summary>
    public enum HelpTopicIds
    {
        EditConfigurationSetList
    }
}
