using System.Diagnostics;
using System.Resources;
using System.Runtime.CompilerServices;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Globalization;

namespace Galtarix.ProjectBuilder.Panes.Welcome
{
	[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
	[DebuggerNonUserCode]
	public class WelcomeControl_lng
	{
		public static string GetStarted
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("GetStarted", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string LearnMore
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("LearnMore", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string NewProject
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("NewProject", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string OpenProject
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("OpenProject", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string RecentProjects
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("RecentProjects", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string Welcome1
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("Welcome1", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string Welcome2
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("Welcome2", WelcomeControl_lng.resourceCulture);
			}
		}

		public static string WhatIsNew
		{
			get
			{
				return WelcomeControl_lng.ResourceManager.GetString("WhatIsNew", WelcomeControl_lng.resourceCulture);
			}
		}

		internal WelcomeControl_lng()
		{
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public static ResourceManager ResourceManager
		{
			get
			{
				if (object.ReferenceEquals(WelcomeControl_lng.resourceMan, null))
				{
					ResourceManager resourceManager = new ResourceManager("Galtarix.ProjectBuilder.Panes.Welcome.WelcomeControl_lng", typeof(WelcomeControl_lng).Assembly);
					WelcomeControl_lng.resourceMan = resourceManager;
				}
				return WelcomeControl_lng.resourceMan;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public static CultureInfo Culture
		{
			get
			{
				return WelcomeControl_lng.resourceCulture;
			}
			set
			{
				WelcomeControl_lng.resourceCulture = value;
			}
		}

		private static ResourceManager resourceMan;

		private static CultureInfo resourceCulture;
	}
}
