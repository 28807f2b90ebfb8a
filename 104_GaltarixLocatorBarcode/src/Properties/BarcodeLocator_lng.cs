namespace Galtarix.Locator.Barcode.Properties {
    using System.Resources;
    using System.Globalization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [System.Diagnostics.DebuggerNonUserCodeAttribute()]
    public class BarcodeLocator_lng
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        internal BarcodeLocator_lng()
        {
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    ResourceManager temp = new ResourceManager("Galtarix.Locator.Barcode.Properties.BarcodeLocator_lng", typeof(BarcodeLocator_lng).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public static CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        public static string Auto_Barcode_Warning
        {
            get
            {
                return ResourceManager.GetString("Auto_Barcode_Warning", resourceCulture);
            }
        }

        public static string BarcodeEngines
        {
            get
            {
                return ResourceManager.GetString("BarcodeEngines", resourceCulture);
            }
        }

        public static string BarcodeTypeColumn
        {
            get
            {
                return ResourceManager.GetString("BarcodeTypeColumn", resourceCulture);
            }
        }

        public static string BarcodeTypeTooltip
        {
            get
            {
                return ResourceManager.GetString("BarcodeTypeTooltip", resourceCulture);
            }
        }

        public static string Both_Engine
        {
            get
            {
                return ResourceManager.GetString("Both-Engine", resourceCulture);
            }
        }

        public static string Both_Voting
        {
            get
            {
                return ResourceManager.GetString("Both_Voting", resourceCulture);
            }
        }

        public static string BT_AutoDetect
        {
            get
            {
                return ResourceManager.GetString("BT_AutoDetect", resourceCulture);
            }
        }

        public static string BT_Type
        {
            get
            {
                return ResourceManager.GetString("BT_Type", resourceCulture);
            }
        }

        public static string CB_EnableChecksums
        {
            get
            {
                return ResourceManager.GetString("CB_EnableChecksums", resourceCulture);
            }
        }

        public static string CB_EnableDespeckle
        {
            get
            {
                return ResourceManager.GetString("CB_EnableDespeckle", resourceCulture);
            }
        }

        public static string CB_HighAccuracy
        {
            get
            {
                return ResourceManager.GetString("CB_HighAccuracy", resourceCulture);
            }
        }

        public static string EBC_Engine
        {
            get
            {
                return ResourceManager.GetString("EBC_Engine", resourceCulture);
            }
        }

        public static string EBC_Voting
        {
            get
            {
                return ResourceManager.GetString("EBC_Voting", resourceCulture);
            }
        }

        public static string Engine_Warning
        {
            get
            {
                return ResourceManager.GetString("Engine_Warning", resourceCulture);
            }
        }

        public static string GeneralTab
        {
            get
            {
                return ResourceManager.GetString("GeneralTab", resourceCulture);
            }
        }

        public static string Group_Length
        {
            get
            {
                return ResourceManager.GetString("Group_Length", resourceCulture);
            }
        }

        public static string GroupBarcodes
        {
            get
            {
                return ResourceManager.GetString("GroupBarcodes", resourceCulture);
            }
        }

        public static string HighAccuracyToolTip
        {
            get
            {
                return ResourceManager.GetString("HighAccuracyToolTip", resourceCulture);
            }
        }

        public static string Maximum_Length
        {
            get
            {
                return ResourceManager.GetString("Maximum_Length", resourceCulture);
            }
        }

        public static string Minimum_Length
        {
            get
            {
                return ResourceManager.GetString("Minimum_Length", resourceCulture);
            }
        }

        public static string MinimumLengthMissRecognition
        {
            get
            {
                return ResourceManager.GetString("MinimumLengthMissRecognition", resourceCulture);
            }
        }

        public static string Omnipage_Engine
        {
            get
            {
                return ResourceManager.GetString("Omnipage_Engine", resourceCulture);
            }
        }

        public static string Omnipage_Voting
        {
            get
            {
                return ResourceManager.GetString("Omnipage_Voting", resourceCulture);
            }
        }

        public static string PageNumber
        {
            get
            {
                return ResourceManager.GetString("PageNumber", resourceCulture);
            }
        }

        public static string RestrictLength
        {
            get
            {
                return ResourceManager.GetString("RestrictLength", resourceCulture);
            }
        }

        public static string Select_VotingOption
        {
            get
            {
                return ResourceManager.GetString("Select_VotingOption", resourceCulture);
            }
        }

        public static string SelectBarcodeEngine
        {
            get
            {
                return ResourceManager.GetString("SelectBarcodeEngine", resourceCulture);
            }
        }

        public static string SettingsTab
        {
            get
            {
                return ResourceManager.GetString("SettingsTab", resourceCulture);
            }
        }

        public static string Tooltip_EBC_Engine
        {
            get
            {
                return ResourceManager.GetString("Tooltip_EBC_Engine", resourceCulture);
            }
        }

        public static string Tooltip_OmniPage_Engine
        {
            get
            {
                return ResourceManager.GetString("Tooltip_OmniPage_Engine", resourceCulture);
            }
        }
    }
}
