/*
 * Keeps the correction display settings, which are colors, border thickness, field expansion
 * states and the full-image docking position, and persists them as strings in the current user's
 * registry under the given root plus \Correction. The field initializers supply the defaults. The
 * constructor runs after them and replaces each value with the stored one, or keeps it when
 * RegistryAccessor falls back to the value passed in. Save writes every field back in the formats
 * the loaders parse: colors as "R,G,B" text, states and docking as "0" or "1", and thickness as a
 * decimal number. The AsUINT32 properties pack a color into one integer through Rgb.
 */
#region

using System;
using System.Drawing;
using Galtarix.Transformation.Shared.Registry;

#endregion

namespace Galtarix.Correction
{
    /// <summary>
    ///   Holds the settings for Correction and reads/ writes the settings from/ to the registry
    /// </summary>
    public class UserSettings
    {
        #region const

        /// <summary>
        /// Appended directly to the root passed to the constructor, so it carries its own leading
        /// backslash.
        /// </summary>
        private const string REG_SECTION = @"\Correction";
        /// <summary>
        /// These strings are the registry value names as stored, so changing any of them means
        /// previously saved values are no longer found and the defaults apply.
        /// </summary>
        private const string REGKEY_SNIPPETCOLOR = @"SnippetColor";
        private const string REGKEY_BORDERCOLOR = @"SnipetBorderColor";
        private const string REGKEY_BORDERTICKNESS = @"SnippetBorderTickness";
        private const string REGKEY_FORCEFIELDCOLORS = @"ForcedFieldColor";
        private const string REGKEY_PREVIOUSSTATE = @"PreviousFieldState";
        private const string REGKEY_NEXTSTATE = @"NextFieldState";
        private const string REGKEY_ERRORTEXTCOLOR = @"ErrorTextColor";
        private const string REGKEY_FULLIMGSTATE = @"FullImgState";

        /// <summary>
        /// Never shares value 0 with Colapsed, so the two are one value at runtime: SaveState
        /// writes either as "0", and LoadState returns Colapsed for it.
        /// </summary>
        public enum eState
        {
            Colapsed = 0,
            Expanded = 1,
            // The name under which the correction module (086) resets the fields beside the current one.
            Never = Colapsed
        }

        public enum efiState
        {
            dockedBottom = 0,
            dockedTop = 1
        }

        #endregion

        #region ctor

        //Read the settings from the Registry
        public UserSettings
            ( string sRegRoot )
        {
            _registryPath = sRegRoot + REG_SECTION;
            m_SnippetColor = LoadColorValue(eRegistryRoot.USER, _registryPath, REGKEY_SNIPPETCOLOR, m_SnippetColor);
            m_BorderColor = LoadColorValue(eRegistryRoot.USER, _registryPath, REGKEY_BORDERCOLOR, m_BorderColor);
            // Parsed with Convert.ToInt32 without a guard, so a stored non-numeric thickness
            // throws FormatException out of the constructor. An absent value falls back to the
            // default 2.
            m_BorderTickness = Convert.ToInt32
                (
                    RegistryAccessor.Instance.GetValue(eRegistryRoot.USER, _registryPath, REGKEY_BORDERTICKNESS,
                                                       m_BorderTickness.ToString()));
            m_ForcefieldColor = LoadColorValue(eRegistryRoot.USER, _registryPath, REGKEY_FORCEFIELDCOLORS,
                                               m_ForcefieldColor);
            m_PreviousState = LoadState(eRegistryRoot.USER, _registryPath, REGKEY_PREVIOUSSTATE, m_PreviousState);
            m_NextState = LoadState(eRegistryRoot.USER, _registryPath, REGKEY_NEXTSTATE, m_NextState);
            m_ErrorCollor = LoadColorValue(eRegistryRoot.USER, _registryPath, REGKEY_ERRORTEXTCOLOR,
                                           m_ErrorCollor);
            // Only the docking state is loaded inside a try/catch, so any exception from that
            // registry read leaves the dockedTop default.
            m_FIState = LoadFIState(eRegistryRoot.USER, _registryPath, REGKEY_FULLIMGSTATE, m_FIState);

        }
        #endregion

        #region Public Methods

        public void Save()
        {
            SaveColorValue(eRegistryRoot.USER, _registryPath, REGKEY_SNIPPETCOLOR, m_SnippetColor);
            SaveColorValue(eRegistryRoot.USER, _registryPath, REGKEY_BORDERCOLOR, m_BorderColor);
            RegistryAccessor.Instance.SetValue(eRegistryRoot.USER, _registryPath, REGKEY_BORDERTICKNESS,
                                               m_BorderTickness.ToString());
            SaveColorValue(eRegistryRoot.USER, _registryPath, REGKEY_FORCEFIELDCOLORS, m_ForcefieldColor);
            SaveState(eRegistryRoot.USER, _registryPath, REGKEY_PREVIOUSSTATE, m_PreviousState);
            SaveState(eRegistryRoot.USER, _registryPath, REGKEY_NEXTSTATE, m_NextState);
            SaveColorValue(eRegistryRoot.USER, _registryPath, REGKEY_ERRORTEXTCOLOR, m_ErrorCollor);
            SaveFIState(eRegistryRoot.USER, _registryPath, REGKEY_FULLIMGSTATE, m_FIState);
        }

        #endregion

        #region Private Methods

        //  Save settings as following:
        //  Red, Green, Blue
        //  R: Red-, G: Green- & B: Blue-part of the color value
        private static void SaveColorValue(eRegistryRoot regRoot, string key, string valueName, Color value)
        {
            // Alpha is not stored. For Color.FromArgb(255, 255, 128) the text is "255,255,128",
            // which LoadColorValue turns back into an opaque color.
            string stringValue = string.Format("{0},{1},{2}", value.R, value.G, value.B);
            RegistryAccessor.Instance.SetValue(regRoot, key, valueName, stringValue);
        }

        private static void SaveState(eRegistryRoot regRoot, string key, string valueName, eState value)
        {
            switch (value)
            {
                case eState.Colapsed:
                    {
                        RegistryAccessor.Instance.SetValue(regRoot, key, valueName, "0");
                        break;
                    }
                case eState.Expanded:
                // Expanded and any value outside the enum are written as "1".
                default:
                    {
                        RegistryAccessor.Instance.SetValue(regRoot, key, valueName, "1");
                        break;
                    }
            }
        }

        private static void SaveFIState(eRegistryRoot regRoot, string key, string valueName, efiState value)
        {
            switch (value)
            {
                case efiState.dockedBottom:
                    {
                        RegistryAccessor.Instance.SetValue(regRoot, key, valueName, "0");
                        break;
                    }
                case efiState.dockedTop:
                    {
                        RegistryAccessor.Instance.SetValue(regRoot, key, valueName, "1");
                        break;
                    }
                // A value outside the enum is stored as "1", the same as dockedTop.
                default:
                    {
                        RegistryAccessor.Instance.SetValue(regRoot, key, valueName, "1");
                        break;
                    }
            }
        }

        // Read settings the following
        // The Red, Geen & Blue part of the color are store like following:
        // Red, Green, Blue
        // R: Red-, G: Green- & B: Blue-part of the color value
        private static Color LoadColorValue(eRegistryRoot regRoot, string key, string valueName, Color defaultValue)
        {
            // The fallback is formatted the same way as in SaveColorValue, so an absent value
            // comes back as defaultValue's RGB components with alpha 255.
            string readValue =
                RegistryAccessor.Instance.GetValue(regRoot, key, valueName,
                                                   defaultValue.R + "," + defaultValue.G + "," + defaultValue.B);
            char[] delimiterChars = {','};
            string[] colors = readValue.Split(delimiterChars);
            // A wrong part count, such as "255,0" or an empty string, returns the default. A part
            // that is not an integer makes Convert.ToInt32 throw, and a component outside 0..255
            // makes Color.FromArgb throw ArgumentException.
            if (colors.Length != 3)
            {
                return defaultValue;
            }
            int r = Convert.ToInt32(colors[0]);
            int g = Convert.ToInt32(colors[1]);
            int b = Convert.ToInt32(colors[2]);
            return Color.FromArgb(r, g, b);
        }

        private static eState LoadState(eRegistryRoot regRoot, string key, string valueName, eState defaultValue)
        {
            // The fallback passed here is the enum name, not "0" or "1". An absent value therefore
            // reaches the default branch and yields Expanded, as does any other unrecognised text.
            string readValue = RegistryAccessor.Instance.GetValue(regRoot, key, valueName, defaultValue.ToString());
            switch (readValue)
            {
                case "0":
                    {
                        return eState.Colapsed;
                    }
                case "1":
                    {
                        return eState.Expanded;
                    }
                default:
                    {
                        return eState.Expanded;
                    }
            }
        }

        private efiState LoadFIState(eRegistryRoot regRoot, string key, string valueName, efiState defValue)
        {
            try
            {
                string readValue = RegistryAccessor.Instance.GetValue(regRoot, key, valueName, defValue.ToString());
                // Only the exact string "0" gives dockedBottom, while "1", the fallback name text
                // and any other content give dockedTop.
                return readValue == "0" ? efiState.dockedBottom : efiState.dockedTop;
            }
            catch (Exception)
            {
                // this (new) value might not yet be in the registry. use default.
                return defValue;
            }
        }

        /// <summary>
        /// Packs the components with red in the low byte and blue in bits 16-23, the Win32 COLORREF
        /// layout. For (255, 255, 128) the result is 255 + 65280 + 8388608 = 8454143 (0x80FFFF).
        /// Arguments are not range checked, so values above 255 spill into the neighbouring byte.
        /// </summary>
        public static int Rgb(int r, int g, int b)
        {
            return (b << 16) + (g << 8) + r;
        }

        #endregion

        #region properties

        private readonly string _registryPath;
        private Color m_SnippetColor = Color.Yellow;

        public Color SnippetColor
        {
            get { return m_SnippetColor; }
            set { m_SnippetColor = value; }
        }

        public UInt32 SnippetColorAsUINT32
        {
            // Byte-sized inputs keep the result between 0 and 0xFFFFFF, so the conversion to
            // UInt32 cannot fail, and the same holds for the other AsUINT32 properties.
            get { return Convert.ToUInt32(Rgb(m_SnippetColor.R, m_SnippetColor.G, m_SnippetColor.B)); }
        }

        private Color m_ErrorCollor = Color.Red;

        public Color ErrorTextColor
        {
            get { return m_ErrorCollor; }
            set { m_ErrorCollor = value; }
        }

        public UInt32 ErrorTextColorAsUINT32
        {
            get { return Convert.ToUInt32(Rgb(m_ErrorCollor.R, m_ErrorCollor.G, m_ErrorCollor.B)); }
        }

        private Color m_BorderColor = Color.Red;

        public Color SnippetBorderCollor
        {
            get { return m_BorderColor; }
            set { m_BorderColor = value; }
        }

        public UInt32 SnippetBorderCollorAsUINT32
        {
            get { return Convert.ToUInt32(Rgb(m_BorderColor.R, m_BorderColor.G, m_BorderColor.B)); }
        }

        /// <summary>
        /// Default of 255,255,128, used when the registry holds no ForcedFieldColor value.
        /// </summary>
        private Color m_ForcefieldColor = Color.FromArgb(255, 255, 128);

        public Color ForcedFieldCollor
        {
            get { return m_ForcefieldColor; }
            set { m_ForcefieldColor = value; }
        }

        public UInt32 ForcedFieldCollorAsUINT32
        {
            get { return Convert.ToUInt32(Rgb(m_ForcefieldColor.R, m_ForcefieldColor.G, m_ForcefieldColor.B)); }
        }

        /// <summary>
        /// Default thickness used when SnippetBorderTickness is absent. The setter accepts any int,
        /// including zero or negative values, and Save stores it unchanged.
        /// </summary>
        private int m_BorderTickness = 2;

        public int Border
        {
            get { return m_BorderTickness; }
            set { m_BorderTickness = value; }
        }

        /// <summary>
        /// Both field states default to Expanded, which is also what LoadState returns for any
        /// unrecognised stored text.
        /// </summary>
        private eState m_PreviousState = eState.Expanded;

        public eState PreviousFieldState
        {
            get { return m_PreviousState; }
            set { m_PreviousState = value; }
        }

        private eState m_NextState = eState.Expanded;

        public eState NextFieldState
        {
            get { return m_NextState; }
            set { m_NextState = value; }
        }

        private efiState m_FIState = efiState.dockedTop;

        public efiState FullImgKeyState
        {
            get { return m_FIState; }
            set { m_FIState = value; }
        }

        #endregion
    }
}
