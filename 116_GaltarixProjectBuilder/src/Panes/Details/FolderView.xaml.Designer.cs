using System.Diagnostics;
using System.Resources;
using System.Runtime.CompilerServices;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Globalization;

namespace Galtarix.ProjectBuilder.Panes.Details
{
	[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
	[DebuggerNonUserCode]
	public class FolderFieldView_lng
	{
		public static string ButtonFormatters
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("ButtonFormatters", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderDisplayName
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderDisplayName", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderFieldValidity
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderFieldValidity", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderFormat
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderFormat", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderFormatting
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderFormatting", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderGeneral
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderGeneral", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string HeaderVerification
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("HeaderVerification", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelAlwaysCapital
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelAlwaysCapital", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelAlwaysValid
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelAlwaysValid", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelDisplayFieldForVerification
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelDisplayFieldForVerification", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelDisplayName
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelDisplayName", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelRequireManualFieldConfirmation
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelRequireManualFieldConfirmation", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelSelectFormatter
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelSelectFormatter", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelShowFieldValuesIfNoMatch
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelShowFieldValuesIfNoMatch", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelUseFixedValue
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelUseFixedValue", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string LabelUserMayNotChangeFieldValue
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("LabelUserMayNotChangeFieldValue", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string OptionBlindDoubleKeying
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("OptionBlindDoubleKeying", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string OptionConfirm
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("OptionConfirm", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string OptionReadOnly
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("OptionReadOnly", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string TooltipHeaderGeneral
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("TooltipHeaderGeneral", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string TooltipLocalizeDisplayName
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("TooltipLocalizeDisplayName", FolderFieldView_lng.resourceCulture);
			}
		}

		public static string TooltipSelectFormatter
		{
			get
			{
				return FolderFieldView_lng.ResourceManager.GetString("TooltipSelectFormatter", FolderFieldView_lng.resourceCulture);
			}
		}

		internal FolderFieldView_lng()
		{
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public static ResourceManager ResourceManager
		{
			get
			{
				if (object.ReferenceEquals(FolderFieldView_lng.resourceMan, null))
				{
					ResourceManager resourceManager = new ResourceManager("Galtarix.ProjectBuilder.Panes.Details.FolderFieldView_lng", typeof(FolderFieldView_lng).Assembly);
					FolderFieldView_lng.resourceMan = resourceManager;
				}
				return FolderFieldView_lng.resourceMan;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public static CultureInfo Culture
		{
			get
			{
				return FolderFieldView_lng.resourceCulture;
			}
			set
			{
				FolderFieldView_lng.resourceCulture = value;
			}
		}

		private static ResourceManager resourceMan;

		private static CultureInfo resourceCulture;
	}
}
