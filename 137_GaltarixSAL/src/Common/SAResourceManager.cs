using System;
using System.Resources;
using System.Reflection;
using System.Globalization;
using System.Text;

namespace Galtarix.SAL.Common
{
	/// <summary>
	/// SAResourceManager class
	/// This class is used to read the strings from the satellite assembly resource file.
	/// </summary>
	[CLSCompliant(true)]
	public class SAResourceManager : ResourceManager
	{
		/// <summary>
		/// Returns the required prefix to identify IDS_ (String resources) in the resource file.
		/// </summary>
		protected internal const String cm_strIDS = "IDS_";
		
		/// <summary>
		/// Returns the string ID to look up the string by its resource number
		/// </summary>
		/// <param name="nResId">number of the string resource for example IDS_ERR_DOC_DISPLAY_CANNOT_CONNECT</param>
		protected static String GetStringId(int nResId)
		{
			// The resource key is the decoded prefix followed by the number in the current
			// culture's digits, so every lookup in GetString depends on this exact format.
			return StringDecryptor.Decrypt("ᒲᒭᒼᓈ") + nResId.ToString();
		}

		/// <summary>
		/// This method will return the constant value for the given string.
		/// </summary>
		/// <param name="strStringID">String ID to retrieve the value.</param>
		/// <returns>Value of the ID.</returns>
		protected internal static int GetKeyValue(String strStringID)
		{
			// Assumes strStringID starts with the same prefix GetStringId adds; int.Parse throws
			// FormatException if the remainder is not a plain integer, and Substring throws if the
			// string is shorter than the prefix.
			String strKeyValue = (strStringID.Substring(StringDecryptor.Decrypt("ᒲᒭᒼᓈ").Length));
			return int.Parse(strKeyValue) ;
		}

		/// <summary>
		/// Create an array of one object
		/// </summary>
		protected static Object[] GetObjArray(String strParam0)
		{
			Object[] oArray = new object[1];
			oArray[0] = strParam0;
			return oArray;
		}

		protected static Object[] GetObjArray(String strParam0, String strParam1)
		{
			Object[] oArray = new object[2];
			oArray[0] = strParam0;
			oArray[1] = strParam1;
			return oArray;
		}

		protected static Object[] GetObjArray(String strParam0, String strParam1, String strParam2)
		{
			Object[] oArray = new object[3];
			oArray[0] = strParam0;
			oArray[1] = strParam1;
			oArray[2] = strParam2;
			return oArray;
		}

		/// <summary>
		/// Returns the full resource name from the short name with any CultureInfo attached in case we are not using the base resource file (English/US)
		/// </summary>
		protected static String GetResourceName(System.Type oType, String strResourceName )
		{
			String []saResourceNames = oType.Assembly.GetManifestResourceNames();
			if (saResourceNames != null) 
			{
				// The match requires the name to appear after position 0, so a resource whose name
				// starts with the compare string is skipped.
				String strCompareName = strResourceName + StringDecryptor.Decrypt("ᒗᓛᓎᓜᓘᓞᓛᓌᓎᓜ") ;
				foreach (String strResource in saResourceNames)
				{
					if (0 < strResource.IndexOf(strCompareName) )
					{
						// Removes every occurrence of the suffix, not only the trailing one.
						String strFullResourceName = strResource.Replace (StringDecryptor.Decrypt("ᒗᓛᓎᓜᓘᓞᓛᓌᓎᓜ"), "");
						return strFullResourceName;
					}
				}
			}
			// When no manifest resource matches, the short name is returned unchanged.
			return strResourceName;
		}

		/// <summary>
		/// public ResourceManager Constructor
		/// </summary>
		/// <param name="oType"></param>
		public SAResourceManager(Type oType) : base(oType.FullName, Assembly.GetAssembly(oType))
		{
		}

		/// <summary>
		/// This will return a string for the given ID.
		/// </summary>
		/// <param name="nResId">The ID of the string to be looked for</param>
		/// <returns>This method will return the error resource in string format.</returns>
		public string GetString(int nResId)
		{
			try
			{
				// ResourceManager returns null for a key missing from an otherwise present
				// resource set; that case is only reported to stderr and null goes back to the
				// caller.
				string strReturn = base.GetString(GetStringId(nResId));
				if (strReturn == null)
				{
					System.Console.Error.WriteLine(StringDecryptor.Decrypt("ᑳᒰᓎᓝᒼᓝᓛᓒᓗᓐᒉᒮᒻᒻᒸᒻᒣ") + this.GetType().FullName);
					System.Console.Error.WriteLine(GetResourceFileName(System.Globalization.CultureInfo.CurrentCulture));
					System.Console.Error.WriteLine(Assembly.GetCallingAssembly());
				}
				return strReturn;
			}
			catch (MissingManifestResourceException e)
			{
				System.Console.Error.WriteLine(StringDecryptor.Decrypt("ᑳᒰᓎᓝᒼᓝᓛᓒᓗᓐᒉᒮᒻᒻᒸᒻᒣ") + this.GetType().FullName);
				System.Console.Error.WriteLine(GetResourceFileName(System.Globalization.CultureInfo.CurrentCulture));
				System.Console.Error.WriteLine(Assembly.GetCallingAssembly());
				System.Console.Error.WriteLine(e.Message);
				// A missing resource file never throws to the caller; the returned text carries
				// the id, the manager type and the exception message instead.
				return StringDecryptor.Decrypt("ᒶᓒᓜᓜᓒᓗᓐᒉᓛᓎᓜᓘᓞᓛᓌᓎᒉᒲᒭᒉ") + nResId + StringDecryptor.Decrypt("ᒉᓏᓛᓘᓖᒉ") + this.GetType().FullName + StringDecryptor.Decrypt("ᑳ") + e.Message;
			}
		}

		/// <summary>
		/// A null parameter array or a null text from GetString returns the raw text unformatted.
		/// </summary>
		public string GetFormattedString(int nResId, params Object[] oaParameters)
		{
			String strMsg = GetString(nResId);

			if( oaParameters == null || strMsg == null )
				return strMsg;
			return new StringBuilder().AppendFormat(strMsg, oaParameters).ToString();
		}
	}
}
