/*
 * Fixed names shared across the repository: the default configuration set's file name and set
 * name, and the directory name for configuration sets.
 */
namespace Galtarix.TransConf.Repository.Interface
{
    public class ConstantNames
    {
        public const string DefaultTotalAgilityConfigurationSetFilename = "Transformation_DefaultTAConfigSet.xml";
        public const string DefaultTotalAgilityConfigurationSetName = "DefaultTAConfigSet";

        public const string DefaultConfigurationSetsDirectoryName = "Configuration Sets";
    }
}
