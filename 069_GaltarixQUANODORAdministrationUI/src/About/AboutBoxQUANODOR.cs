using System;
using System.ComponentModel;
using System.Drawing;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Reflection;
using System.Text;
using System.IO;

namespace Galtarix.QUANODOR.AdministrationUI.About
{
	/// <summary>
	/// Summary description for AboutBoxQUANODOR.
	/// </summary>
	internal class AboutBoxQUANODOR : System.Windows.Forms.Form 
	{
		#region Initialize Section
		/// <summary>
		/// Passed as the show-command argument of ShellExecute; 1 is the Win32 value for showing
		/// the window normally.
		/// </summary>
		private int SW_NORMAL = 1;
		/// <summary>
		/// ExactSpelling binds the ANSI entry point by name, so string arguments are marshalled as
		/// ANSI; the window handle is declared as int, so the caller passes Handle.ToInt32().
		/// </summary>
		[DllImport("shell32.dll", EntryPoint = "ShellExecuteA", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int ShellExecute(int hWnd, string lpOperation, string lpFile, string lpParameters, string lpDirectory, int nShowCmd);
		/// <summary>
		/// The target the support button passes to the shell.
		/// </summary>
		private static readonly string LINK_TECHSUPPORT = @"http://www.vendor-support.example/support/";

		internal System.Windows.Forms.PictureBox Picture1;
		internal System.Windows.Forms.Label lblAppName;
		internal System.Windows.Forms.Label lblVersion;
		/// <summary>
		/// lblLegalTxt2 to lblLegalTxt4 take their text only from the resources applied in
		/// InitializeComponent; the constructor sets only lblLegalTxt1.
		/// </summary>
		internal System.Windows.Forms.Label lblLegalTxt4;
		internal System.Windows.Forms.Label lblLegalTxt3;
		internal System.Windows.Forms.Label lblLegalTxt2;
		internal System.Windows.Forms.Label lblLegalTxt1;
		
		// Designer
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Read-only with URL detection off, so the long legal text shows as plain text.
		/// </summary>
		internal System.Windows.Forms.RichTextBox RichTextBox1;
		private System.Windows.Forms.Button btnTS;
		private System.Windows.Forms.Button btnClose;
		/// <summary>
		/// Borderless and read-only, so the version string looks like a label but can still be
		/// selected and copied.
		/// </summary>
		private TextBox txtVersion;

		/// <summary>
		/// Constructor
		/// </summary>
		public AboutBoxQUANODOR()
		{
			// Must run first: the controls assigned below are created here.
			InitializeComponent();
            string strVersion = this.AssemblyVersion;

            // Read through the resource class, so the name follows its Culture property or, when
            // that is null, the current UI culture.
            string strProductName = AboutBoxQUANODOR_lng.ApplicationName;

            //build details
            Galtarix.Version.QUANODOR.VersionInfo versionInfo = new Galtarix.Version.QUANODOR.VersionInfo();

            // version part
            this.lblAppName.Text = strProductName;
            this.txtVersion.Text = versionInfo.GaltarixVersion;

            // legal and trademark lines
            this.lblLegalTxt1.Text = versionInfo.LegalTextShort;
            this.RichTextBox1.Text = versionInfo.LegalTextLong;
            // Repaints at once so the dialog shows the new texts.
            this.Refresh();
        }
		#endregion

		#region Event Handlers
		private void btnTS_Click(object sender, System.EventArgs e)
		{
			// Exceptions raised by the interop call are shown in the error dialog, titled with the
			// application name label.
			try
			{
				// open technical subsport web site
				ShellExecute(this.Handle.ToInt32(), null, LINK_TECHSUPPORT, null, System.Convert.ToString("C:\\"), SW_NORMAL);
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, lblAppName.Text, ex.Message);
			}
		}

		private void btnClose_Click(object sender, System.EventArgs e)
		{
			// The designer gives this button DialogResult.Cancel, so OK is set here; the button is
			// also AcceptButton and CancelButton, so Enter, Escape and a click all return OK from
			// ShowDialog.
			this.DialogResult = DialogResult.OK;
			this.Close();
		}
		#endregion

		#region Assembly Attribute Accessors/Properties
		/// <summary>
		/// Return the AssemblyTitle assembly attribute
		/// </summary>
		public string AssemblyTitle
		{
			get
			{
				// Only attributes declared on the assembly itself are read (inherit is false).
				object[] attributes = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyTitleAttribute), false);
				if (attributes.Length > 0)
				{
					AssemblyTitleAttribute titleAttribute = (AssemblyTitleAttribute)attributes[0];
					// An empty title counts as missing and falls through to the file-name
					// fallback.
					if (titleAttribute.Title != "")
					{
						return titleAttribute.Title;
					}
				}
				// Uses the assembly's code base without extension; for example, a code base ending
				// in Admin.exe gives "Admin".
				return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().CodeBase);
			}
		}

		/// <summary>
		/// Return the AssemblyVersion assembly attribute
		/// </summary>
		public string AssemblyVersion
		{
			get
			{
				return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString();
			}
		}

		/// <summary>
		/// Return the AssemblyDescription assembly attribute
		/// </summary>
		public string AssemblyDescription
		{
			get
			{
				object[] attributes = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyDescriptionAttribute), false);
				// A missing attribute yields an empty string, not null.
				if (attributes.Length == 0)
				{
					return "";
				}
				return ((AssemblyDescriptionAttribute)attributes[0]).Description;
			}
		}

		/// <summary>
		/// Return the AssemblyProduct assembly attribute
		/// </summary>
		public string AssemblyProduct
		{
			get
			{
				object[] attributes = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyProductAttribute), false);
				if (attributes.Length == 0)
				{
					return "";
				}
				return ((AssemblyProductAttribute)attributes[0]).Product;
			}
		}

		/// <summary>
		/// Return the AssemblyCopyright assembly attribute
		/// </summary>
		public string AssemblyCopyright
		{
			get
			{
				object[] attributes = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyCopyrightAttribute), false);
				if (attributes.Length == 0)
				{
					return "";
				}
				return ((AssemblyCopyrightAttribute)attributes[0]).Copyright;
			}
		}

		/// <summary>
		/// Return the AssemblyCompany assembly attribute
		/// </summary>
		public string AssemblyCompany
		{
			get
			{
				object[] attributes = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyCompanyAttribute), false);
				if (attributes.Length == 0)
				{
					return "";
				}
				return ((AssemblyCompanyAttribute)attributes[0]).Company;
			}
		}
		#endregion

		protected override void Dispose(bool disposing)
		{
			// Components are released only on an explicit Dispose, not when called from the
			// finalizer.
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            ComponentResourceManager resources = new ComponentResourceManager(typeof(AboutBoxQUANODOR));
			this.Picture1 = new System.Windows.Forms.PictureBox();
			this.lblAppName = new System.Windows.Forms.Label();
			this.lblVersion = new System.Windows.Forms.Label();
			this.lblLegalTxt4 = new System.Windows.Forms.Label();
			this.lblLegalTxt3 = new System.Windows.Forms.Label();
			this.lblLegalTxt2 = new System.Windows.Forms.Label();
			this.lblLegalTxt1 = new System.Windows.Forms.Label();
			this.RichTextBox1 = new System.Windows.Forms.RichTextBox();
			this.btnTS = new System.Windows.Forms.Button();
			this.btnClose = new System.Windows.Forms.Button();
			this.txtVersion = new System.Windows.Forms.TextBox();
			((System.ComponentModel.ISupportInitialize)(this.Picture1)).BeginInit();
			this.SuspendLayout();
			// 
			// Picture1
			// 
            resources.ApplyResources(this.Picture1, "Picture1");
			this.Picture1.BackColor = System.Drawing.Color.White;
			this.Picture1.Name = "Picture1";
			this.Picture1.TabStop = false;
			// 
			// lblAppName
			// 
            resources.ApplyResources(this.lblAppName, "lblAppName");
			this.lblAppName.Name = "lblAppName";
			// 
			// lblVersion
			// 
            resources.ApplyResources(this.lblVersion, "lblVersion");
			this.lblVersion.Name = "lblVersion";
			// 
			// lblLegalTxt4
			// 
            resources.ApplyResources(this.lblLegalTxt4, "lblLegalTxt4");
			this.lblLegalTxt4.Name = "lblLegalTxt4";
			// 
			// lblLegalTxt3
			// 
            resources.ApplyResources(this.lblLegalTxt3, "lblLegalTxt3");
			this.lblLegalTxt3.Name = "lblLegalTxt3";
			// 
			// lblLegalTxt2
			// 
            resources.ApplyResources(this.lblLegalTxt2, "lblLegalTxt2");
			this.lblLegalTxt2.Name = "lblLegalTxt2";
			// 
			// lblLegalTxt1
			// 
            resources.ApplyResources(this.lblLegalTxt1, "lblLegalTxt1");
			this.lblLegalTxt1.Name = "lblLegalTxt1";
			// 
			// RichTextBox1
			// 
			this.RichTextBox1.BackColor = System.Drawing.Color.White;
			this.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.RichTextBox1.DetectUrls = false;
            resources.ApplyResources(this.RichTextBox1, "RichTextBox1");
			this.RichTextBox1.Name = "RichTextBox1";
			this.RichTextBox1.ReadOnly = true;
			// 
			// btnTS
			// 
            resources.ApplyResources(this.btnTS, "btnTS");
			this.btnTS.Name = "btnTS";
			this.btnTS.UseVisualStyleBackColor = true;
			this.btnTS.Click += new System.EventHandler(this.btnTS_Click);
			// 
			// btnClose
			// 
			this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnClose, "btnClose");
			this.btnClose.Name = "btnClose";
			this.btnClose.UseVisualStyleBackColor = true;
			this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
			// 
			// txtVersion
			// 
			this.txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.None;
            resources.ApplyResources(this.txtVersion, "txtVersion");
			this.txtVersion.Name = "txtVersion";
			this.txtVersion.ReadOnly = true;
			// 
			// AboutBoxQUANODOR
			// 
			this.AcceptButton = this.btnClose;
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			this.CancelButton = this.btnClose;
            resources.ApplyResources(this, "$this");
			this.Controls.Add(this.txtVersion);
			this.Controls.Add(this.btnClose);
			this.Controls.Add(this.btnTS);
			this.Controls.Add(this.lblAppName);
			this.Controls.Add(this.lblVersion);
			this.Controls.Add(this.lblLegalTxt4);
			this.Controls.Add(this.lblLegalTxt3);
			this.Controls.Add(this.lblLegalTxt2);
			this.Controls.Add(this.lblLegalTxt1);
			this.Controls.Add(this.RichTextBox1);
			this.Controls.Add(this.Picture1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "AboutBoxQUANODOR";
			this.ShowInTaskbar = false;
			((System.ComponentModel.ISupportInitialize)(this.Picture1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
	}

	/// <summary>
	/// Strongly typed access to the AboutBoxQUANODOR_lng resources. The text returned depends on
	/// Culture.
	/// </summary>
	[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
	[global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
	internal class AboutBoxQUANODOR_lng {
		
		/// <summary>
		/// Created lazily by the ResourceManager property and then reused.
		/// </summary>
		private static global::System.Resources.ResourceManager resourceMan;
		
		/// <summary>
		/// Null means lookups use the current UI culture.
		/// </summary>
		private static global::System.Globalization.CultureInfo resourceCulture;
		
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
		internal AboutBoxQUANODOR_lng() {
		}
		
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		internal static global::System.Resources.ResourceManager ResourceManager {
			get {
				// The first access builds the manager; later accesses return the same instance.
				if (object.ReferenceEquals(resourceMan, null)) {
					// The base name must match the name of the embedded resource, or lookups find
					// nothing.
					global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Galtarix.QUANODOR.AdministrationUI.About.AboutBoxQUANODOR_lng", typeof(AboutBoxQUANODOR_lng).Assembly);
					resourceMan = temp;
				}
				return resourceMan;
			}
		}
		
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		internal static global::System.Globalization.CultureInfo Culture {
			get {
				return resourceCulture;
			}
			// Setting this changes the language of every later lookup through this class.
			set {
				resourceCulture = value;
			}
		}
		
		internal static string ApplicationName {
			get {
				// Passes resourceCulture, so a null Culture falls back to the current UI culture.
				return ResourceManager.GetString("ApplicationName", resourceCulture);
			}
		}
	}
}
