/*
 * A Windows Forms dialog edits a Configuration object, through a property grid and logon text
 * boxes, then commits it and can restart two Windows services. Each Configuration property change
 * sets restart flags and refreshes the buttons and status bar. Apply and OK validate and commit,
 * which marks a restart as pending. Restart stops and starts only the flagged services, then
 * clears every flag. The _initializing flag keeps the text boxes from writing back while OnLoad
 * fills them.
 */
using Galtarix.Capture.Backend;
using Galtarix.Mailroom.Application;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Linq.Expressions;
using System.Windows.Forms;

namespace ServiceConfiguration
{
	public class MainForm : Form
	{
		private const int HelpId = 4;

		private const string WebHelpModuleName = "Server";

		private const string RegHelpRootPath = "HelpRootPath";

		private readonly Configuration _configuration;

		/// <summary>
		/// Set only after a successful commit and cleared by RestartServices; the restart button
		/// and restart messages need it together with at least one service flag.
		/// </summary>
		private bool _needsRestart;

		/// <summary>
		/// Set by every Configuration property change, so any edit, logon fields included, marks
		/// the scheduler for restart.
		/// </summary>
		private bool _restartServerScheduler;

		/// <summary>
		/// Set only when the changed property is ServiceLanguage.
		/// </summary>
		private bool _restartKblService;

		/// <summary>
		/// True while OnLoad copies configuration values into the text boxes, so their TextChanged
		/// handlers skip writing the same values back and raising PropertyChanged.
		/// </summary>
		private bool _initializing;

		private IContainer components;

		internal Label lblConfirmPasswordAC;

		internal TextBox txtPasswordAC;

		internal GroupBox gpbLogon;

		internal Label lblAccountKBLearningServiceName;

		internal Label lblAccountKBLearningService;

		internal Label lblAccountSchedulerServiceName;

		internal Label lblAccountSchedulerService;

		internal Button btnServices;

		internal StatusBar stbStatus;

		internal TextBox txtUsernameAC;

		internal Button btnApply;

		internal Button btnRestart;

		internal Button btnCancel;

		internal Label lblPasswordAC;

		internal GroupBox gpbLogonAC;

		internal TextBox txtConfirmPasswordAC;

		internal Label lblUsernameAC;

		internal Button btnHelp;

		internal Button btnOK;

		private GroupBox groupBox1;

		private Galtarix.Transformation.Shared.WindowsForms.PropertyGridEx _propertyGrid;

		public MainForm()
		{
			_configuration = new Configuration();
			_configuration.PropertyChanged += delegate(object sender, PropertyChangedEventArgs args)
			{
				_restartServerScheduler = true;
				// The expression tree yields the member name of ServiceLanguage, so the comparison
				// follows that property rather than a typed string literal.
				Expression<Func<string>> languageExpression = () => _configuration.ServiceLanguage;
				if (args.PropertyName == ((MemberExpression)languageExpression.Body).Member.Name)
				{
					_restartKblService = true;
				}
				UpdateControls();
			};
			// Must run before SelectedObject is set, because the property grid is created inside
			// InitializeComponent.
			InitializeComponent();
			_propertyGrid.SelectedObject = _configuration;
		}

		private void OnActivated(object sender, EventArgs e)
		{
			// Activated fires each time the form regains focus, so the account labels are reread
			// after the user changes accounts in the services console.
			InitializeServiceAccounts();
		}

		private void OnLoad(object sender, EventArgs e)
		{
			base.Text = $"{Oemization.Instance.ProductName} - {MainForm_lng.MainFormCaption}";
			gpbLogonAC.Text = string.Format(MainForm_lng.GroupHeader_LogonCapture, CaptureBackend.Default.CaptureInfo.AppTitle);
			// The finally block resets the flag even when loading fails; on failure the logon
			// group is disabled, so its boxes stay unedited.
			_initializing = true;
			try
			{
				InitializeLogonAcControls();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, Oemization.Instance.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				gpbLogonAC.Enabled = false;
			}
			finally
			{
				_initializing = false;
			}
			UpdateControls();
		}

		private void InitializeLogonAcControls()
		{
			txtUsernameAC.Text = _configuration.UserName;
			txtPasswordAC.Text = _configuration.Password;
			// Seeding the confirm box with the stored password lets ValidateSettings pass when the
			// user leaves the password unchanged.
			txtConfirmPasswordAC.Text = txtPasswordAC.Text;
		}

		private void OnFormClosing(object sender, FormClosingEventArgs e)
		{
			// Asks only on closes other than Windows shutdown, Application.Exit or Task Manager,
			// and only while changes are uncommitted; choosing Cancel keeps the form open, OK
			// discards them.
			if (e.CloseReason != CloseReason.WindowsShutDown && e.CloseReason != CloseReason.ApplicationExitCall && e.CloseReason != CloseReason.TaskManagerClosing && IsModfied && MessageBox.Show(MainForm_lng.Msg_CancelChanges, Oemization.Instance.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.Cancel)
			{
				e.Cancel = true;
			}
		}

		private void OnKeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.F1)
			{
				InternalShowHelp();
			}
		}

		private void OnRestartButtonClick(object sender, EventArgs e)
		{
			RestartServices();
		}

		private void OnServicesButtonClick(object sender, EventArgs e)
		{
			ProcessStartInfo startInfo = new ProcessStartInfo("services.msc");
			Process.Start(startInfo);
		}

		private void OnApplyButtonClick(object sender, EventArgs e)
		{
			SaveSettings();
			UpdateControls();
		}

		public void OnOkButtonClick(object sender, EventArgs oEvent)
		{
			SaveSettings();
			// Close runs even when validation failed; the closing handler then asks whether to
			// discard the still-modified settings.
			if (_needsRestart && (_restartServerScheduler || _restartKblService))
			{
				string restartText = GetRestartText($"{string.Format(MainForm_lng.Msg_RestartService, MainForm_lng.SchedulerServiceName)}", $"{string.Format(MainForm_lng.Msg_RestartService, MainForm_lng.KBLearningServiceName)}", $"{MainForm_lng.Msg_RestartServices}");
				restartText = restartText + Environment.NewLine + MainForm_lng.Msg_RestartManually;
				MessageBox.Show(restartText, Oemization.Instance.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
			}
			Close();
		}

		private void OnCancelButtonClick(object sender, EventArgs e)
		{
			Close();
		}

		private void OnHelpButtonClick(object sender, EventArgs e)
		{
			InternalShowHelp();
		}

		private static void InternalShowHelp()
		{
			Oemization.Instance.ShowHelp(4);
		}

		private void OnUsernameAcTextChanged(object sender, EventArgs e)
		{
			if (!_initializing)
			{
				_configuration.UserName = txtUsernameAC.Text;
			}
		}

		private void OnPasswordAcTextChanged(object sender, EventArgs e)
		{
			if (!_initializing)
			{
				_configuration.Password = txtPasswordAC.Text;
			}
		}

		private bool IsModfied => HasModifiedServerSchedulerSettings || HasModifiedKblServiceSettings;

		private bool HasModifiedServerSchedulerSettings => _configuration.Modified;

		/// <summary>
		/// Checks only the ServiceLanguage property, the one that also flags the learning service
		/// for restart.
		/// </summary>
		private bool HasModifiedKblServiceSettings => _configuration.IsModified(() => _configuration.ServiceLanguage);

		private void UpdateControls()
		{
			btnApply.Enabled = IsModfied;
			btnRestart.Enabled = _needsRestart && (_restartServerScheduler || _restartKblService);
			UpdateStatusBar();
		}

		/// <summary>
		/// With inRestart the text announces services being restarted; otherwise a pending
		/// committed restart shows which services still need it, and anything else shows Ready.
		/// </summary>
		private void UpdateStatusBar(bool inRestart = false)
		{
			string text = MainForm_lng.Ready;
			if (inRestart)
			{
				text = GetRestartText($"{string.Format(MainForm_lng.ServiceIsRestarted, MainForm_lng.SchedulerServiceName)}", $"{string.Format(MainForm_lng.ServiceIsRestarted, MainForm_lng.KBLearningServiceName)}", $"{MainForm_lng.ServicesAreRestarted}");
			}
			else if (_needsRestart && (_restartServerScheduler || _restartKblService))
			{
				text = GetRestartText($"{string.Format(MainForm_lng.Msg_RestartService, MainForm_lng.SchedulerServiceName)}", $"{string.Format(MainForm_lng.Msg_RestartService, MainForm_lng.KBLearningServiceName)}", $"{MainForm_lng.Msg_RestartServices}");
			}
			stbStatus.Text = text;
		}

		private void RestartServices()
		{
			// Disabled first so a second click cannot start another restart while the services are
			// being stopped.
			btnRestart.Enabled = false;
			if (_restartServerScheduler || _restartKblService)
			{
				Cursor cursor = base.Cursor;
				base.Cursor = Cursors.WaitCursor;
				UpdateStatusBar(inRestart: true);
				if (_restartServerScheduler)
				{
					// Repaints the form so the status text shows before the blocking service
					// calls.
					Refresh();
					// The service is started again only if stopping it succeeded.
					if (Service.StopSchedulerService())
					{
						Service.StartSchedulerService();
					}
				}
				if (_restartKblService)
				{
					Refresh();
					if (Service.StopKblService())
					{
						Service.StartKblService();
					}
				}
				// Flags are cleared whatever the stop and start calls returned.
				_needsRestart = false;
				_restartServerScheduler = false;
				_restartKblService = false;
				base.Cursor = cursor;
			}
			UpdateControls();
		}

		private void SaveSettings()
		{
			// Invalid input leaves the configuration uncommitted and the restart state unchanged.
			if (ValidateSettings())
			{
				_configuration.Commit();
				_needsRestart = true;
			}
		}

		private bool ValidateSettings()
		{
			// For example, password "abc" with confirmation "abd" shows the mismatch message and
			// blocks the commit.
			if (txtPasswordAC.Text != txtConfirmPasswordAC.Text)
			{
				MessageBox.Show(string.Format(MainForm_lng.Msg_PasswordsNotIdenticalAC, CaptureBackend.Default.CaptureInfo.AppTitle), Oemization.Instance.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return false;
			}
			// An empty username is rejected only when a password is given; both empty passes.
			if (string.IsNullOrEmpty(txtUsernameAC.Text) && !string.IsNullOrEmpty(txtPasswordAC.Text))
			{
				MessageBox.Show(string.Format(MainForm_lng.Msg_UsernameCannotBeEmpty, CaptureBackend.Default.CaptureInfo.AppTitle), Oemization.Instance.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return false;
			}
			return true;
		}

		private void InitializeServiceAccounts()
		{
			// The ObjectName value under a service's registry key holds its logon account; a
			// missing value shows as an empty label.
			lblAccountSchedulerServiceName.Text = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(Galtarix.Transformation.Shared.Registry.eRegistryRoot.LocalMachine, "SYSTEM\\CurrentControlSet\\Services\\" + "Server Scheduler", "ObjectName", string.Empty);
			lblAccountKBLearningServiceName.Text = Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(Galtarix.Transformation.Shared.Registry.eRegistryRoot.LocalMachine, "SYSTEM\\CurrentControlSet\\Services\\" + "KBModule Service", "ObjectName", string.Empty);
		}

		/// <summary>
		/// Picks the message by which flags are set. Scheduler only gives schedulerText, learning service
		/// only gives kbLearningText, both give bothText, and neither gives an empty string.
		/// </summary>
		private string GetRestartText(string schedulerText, string kbLearningText, string bothText)
		{
			if (_restartServerScheduler && !_restartKblService)
			{
				return schedulerText;
			}
			if (!_restartServerScheduler && _restartKblService)
			{
				return kbLearningText;
			}
			// Reached only when both flags are set or neither is, so testing one flag tells the
			// two cases apart.
			if (_restartServerScheduler)
			{
				return bothText;
			}
			return string.Empty;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Builds the controls from the form's resources and wires their handlers; KeyPreview lets
		/// F1 reach OnKeyDown whichever control has focus.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
			this.lblConfirmPasswordAC = new System.Windows.Forms.Label();
			this.txtPasswordAC = new System.Windows.Forms.TextBox();
			this.gpbLogon = new System.Windows.Forms.GroupBox();
			this.lblAccountKBLearningServiceName = new System.Windows.Forms.Label();
			this.lblAccountKBLearningService = new System.Windows.Forms.Label();
			this.lblAccountSchedulerServiceName = new System.Windows.Forms.Label();
			this.lblAccountSchedulerService = new System.Windows.Forms.Label();
			this.btnServices = new System.Windows.Forms.Button();
			this.stbStatus = new System.Windows.Forms.StatusBar();
			this.txtUsernameAC = new System.Windows.Forms.TextBox();
			this.btnApply = new System.Windows.Forms.Button();
			this.btnRestart = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.lblPasswordAC = new System.Windows.Forms.Label();
			this.gpbLogonAC = new System.Windows.Forms.GroupBox();
			this.txtConfirmPasswordAC = new System.Windows.Forms.TextBox();
			this.lblUsernameAC = new System.Windows.Forms.Label();
			this.btnHelp = new System.Windows.Forms.Button();
			this.btnOK = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this._propertyGrid = new Galtarix.Transformation.Shared.WindowsForms.PropertyGridEx();
			this.gpbLogon.SuspendLayout();
			this.gpbLogonAC.SuspendLayout();
			this.groupBox1.SuspendLayout();
			base.SuspendLayout();
			resources.ApplyResources(this.lblConfirmPasswordAC, "lblConfirmPasswordAC");
			this.lblConfirmPasswordAC.Name = "lblConfirmPasswordAC";
			resources.ApplyResources(this.txtPasswordAC, "txtPasswordAC");
			this.txtPasswordAC.Name = "txtPasswordAC";
			this.txtPasswordAC.TextChanged += new System.EventHandler(OnPasswordAcTextChanged);
			this.gpbLogon.Controls.Add(this.lblAccountKBLearningServiceName);
			this.gpbLogon.Controls.Add(this.lblAccountKBLearningService);
			this.gpbLogon.Controls.Add(this.lblAccountSchedulerServiceName);
			this.gpbLogon.Controls.Add(this.lblAccountSchedulerService);
			this.gpbLogon.Controls.Add(this.btnServices);
			resources.ApplyResources(this.gpbLogon, "gpbLogon");
			this.gpbLogon.Name = "gpbLogon";
			this.gpbLogon.TabStop = false;
			resources.ApplyResources(this.lblAccountKBLearningServiceName, "lblAccountKBLearningServiceName");
			this.lblAccountKBLearningServiceName.Name = "lblAccountKBLearningServiceName";
			resources.ApplyResources(this.lblAccountKBLearningService, "lblAccountKBLearningService");
			this.lblAccountKBLearningService.Name = "lblAccountKBLearningService";
			resources.ApplyResources(this.lblAccountSchedulerServiceName, "lblAccountSchedulerServiceName");
			this.lblAccountSchedulerServiceName.Name = "lblAccountSchedulerServiceName";
			resources.ApplyResources(this.lblAccountSchedulerService, "lblAccountSchedulerService");
			this.lblAccountSchedulerService.Name = "lblAccountSchedulerService";
			resources.ApplyResources(this.btnServices, "btnServices");
			this.btnServices.Name = "btnServices";
			this.btnServices.Click += new System.EventHandler(OnServicesButtonClick);
			resources.ApplyResources(this.stbStatus, "stbStatus");
			this.stbStatus.Name = "stbStatus";
			resources.ApplyResources(this.txtUsernameAC, "txtUsernameAC");
			this.txtUsernameAC.Name = "txtUsernameAC";
			this.txtUsernameAC.TextChanged += new System.EventHandler(OnUsernameAcTextChanged);
			resources.ApplyResources(this.btnApply, "btnApply");
			this.btnApply.Name = "btnApply";
			this.btnApply.Click += new System.EventHandler(OnApplyButtonClick);
			resources.ApplyResources(this.btnRestart, "btnRestart");
			this.btnRestart.Name = "btnRestart";
			this.btnRestart.Click += new System.EventHandler(OnRestartButtonClick);
			resources.ApplyResources(this.btnCancel, "btnCancel");
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Click += new System.EventHandler(OnCancelButtonClick);
			resources.ApplyResources(this.lblPasswordAC, "lblPasswordAC");
			this.lblPasswordAC.Name = "lblPasswordAC";
			resources.ApplyResources(this.gpbLogonAC, "gpbLogonAC");
			this.gpbLogonAC.Controls.Add(this.txtConfirmPasswordAC);
			this.gpbLogonAC.Controls.Add(this.lblConfirmPasswordAC);
			this.gpbLogonAC.Controls.Add(this.txtPasswordAC);
			this.gpbLogonAC.Controls.Add(this.txtUsernameAC);
			this.gpbLogonAC.Controls.Add(this.lblPasswordAC);
			this.gpbLogonAC.Controls.Add(this.lblUsernameAC);
			this.gpbLogonAC.Name = "gpbLogonAC";
			this.gpbLogonAC.TabStop = false;
			resources.ApplyResources(this.txtConfirmPasswordAC, "txtConfirmPasswordAC");
			this.txtConfirmPasswordAC.Name = "txtConfirmPasswordAC";
			resources.ApplyResources(this.lblUsernameAC, "lblUsernameAC");
			this.lblUsernameAC.Name = "lblUsernameAC";
			resources.ApplyResources(this.btnHelp, "btnHelp");
			this.btnHelp.Image = global::ServiceConfiguration.Properties.Resources.Help_16_256;
			this.btnHelp.Name = "btnHelp";
			this.btnHelp.Click += new System.EventHandler(OnHelpButtonClick);
			resources.ApplyResources(this.btnOK, "btnOK");
			this.btnOK.Name = "btnOK";
			this.btnOK.Click += new System.EventHandler(OnOkButtonClick);
			resources.ApplyResources(this.groupBox1, "groupBox1");
			this.groupBox1.Controls.Add(this._propertyGrid);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.TabStop = false;
			resources.ApplyResources(this._propertyGrid, "_propertyGrid");
			this._propertyGrid.CommandsActiveLinkColor = System.Drawing.SystemColors.ActiveCaption;
			this._propertyGrid.CommandsDisabledLinkColor = System.Drawing.SystemColors.ControlDark;
			this._propertyGrid.CommandsLinkColor = System.Drawing.SystemColors.ActiveCaption;
			this._propertyGrid.LineColor = System.Drawing.SystemColors.Control;
			this._propertyGrid.Name = "_propertyGrid";
			this._propertyGrid.ToolbarVisible = false;
			base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			base.CancelButton = this.btnCancel;
			resources.ApplyResources(this, "$this");
			base.Controls.Add(this.groupBox1);
			base.Controls.Add(this.gpbLogon);
			base.Controls.Add(this.stbStatus);
			base.Controls.Add(this.btnApply);
			base.Controls.Add(this.btnRestart);
			base.Controls.Add(this.btnCancel);
			base.Controls.Add(this.gpbLogonAC);
			base.Controls.Add(this.btnHelp);
			base.Controls.Add(this.btnOK);
			base.KeyPreview = true;
			base.MaximizeBox = false;
			base.MinimizeBox = false;
			base.Name = "MainForm";
			base.Activated += new System.EventHandler(OnActivated);
			base.FormClosing += new System.Windows.Forms.FormClosingEventHandler(OnFormClosing);
			base.Load += new System.EventHandler(OnLoad);
			base.KeyDown += new System.Windows.Forms.KeyEventHandler(OnKeyDown);
			this.gpbLogon.ResumeLayout(false);
			this.gpbLogonAC.ResumeLayout(false);
			this.gpbLogonAC.PerformLayout();
			this.groupBox1.ResumeLayout(false);
			base.ResumeLayout(false);
		}
	}
}
