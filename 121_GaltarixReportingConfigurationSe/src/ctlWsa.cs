using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Edits the web service (WSA) that this machine's reporting clients send to: its address and,
	/// in the advanced view, the application id it serves. Connect checks the address (asking for
	/// credentials when the server wants them), Save registers it for the clients. Whether the
	/// address can be saved is reported to the form after each change.
	/// </summary>
	public partial class ctlWsa : UserControl
	{
		public delegate void onOnSaveValidateHandler(bool value);
		public delegate void onOnShowAdvancedHandler(bool value);

		public event onOnSaveValidateHandler onOnSaveValidate;
		public event onOnShowAdvancedHandler onOnShowAdvanced;

		private clsWSAServerTool _wsaServerTool;
		private bool _loading;

		public ctlWsa()
		{
			InitializeComponent();
		}

		public clsWSAServerTool WSAServerTool
		{
			get { return _wsaServerTool; }
			set
			{
				_wsaServerTool = value;
				_loading = true;
				try
				{
					txtUrl.Text = _wsaServerTool.WSAUrl;
					txtAppId.Text = _wsaServerTool.AppId;
					lblFolder.Text = _wsaServerTool.ConfigurationFolder;
					lblStatus.Text = "";
				}
				finally
				{
					_loading = false;
				}
				ReportValid();
				// A tool set up for a particular application is shown with its application id.
				if (_wsaServerTool.AppId != "" && onOnShowAdvanced != null)
					onOnShowAdvanced(true);
			}
		}

		/// <summary>
		/// Shows or hides the advanced settings.
		/// </summary>
		public void ShowAdvanced(bool Advanced)
		{
			lblAppId.Visible = Advanced;
			txtAppId.Visible = Advanced;
		}

		/// <summary>
		/// Requests the web service, first without and, when the server asks, with the credentials
		/// the user enters.
		/// </summary>
		public void Connect()
		{
			try
			{
				bool connected = _wsaServerTool.Connect(null, null);
				if (!connected)
				{
					using (WsaCredentials credentials = new WsaCredentials())
					{
						if (credentials.ShowDialog(this) == DialogResult.OK)
							connected = _wsaServerTool.Connect(credentials.User, credentials.Password);
					}
				}
				lblStatus.Text = connected ? String.Format(AppResources.ETLServerURL, _wsaServerTool.WSAUrl) + " " + AppResources.ConnectionOK : "";
			}
			catch (Exception ex)
			{
				lblStatus.Text = "";
				XtraMessageBox.Show(String.Format(AppResources.ETLServerURL, _wsaServerTool.WSAUrl) + '\n' + ex.Message, AppResources.ConnectToServerCaption,
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Registers the address for the reporting clients and shows where it was written.
		/// </summary>
		public void Save()
		{
			try
			{
				string file = _wsaServerTool.Save();
				lblStatus.Text = String.Format(AppResources.WSAServerSaved, _wsaServerTool.WSAUrl, file);
			}
			catch (Exception ex)
			{
				XtraMessageBox.Show(ex.Message, AppResources.DisplayNameWSAConfiguration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void ReportValid()
		{
			if (onOnSaveValidate != null)
				onOnSaveValidate(_wsaServerTool.IsValidUrl());
		}

		private void FieldChanged(object sender, EventArgs e)
		{
			if (_loading || _wsaServerTool == null)
				return;
			if (sender == txtUrl)
				_wsaServerTool.WSAUrl = txtUrl.Text.Trim();
			else if (sender == txtAppId)
				_wsaServerTool.AppId = txtAppId.Text.Trim();
			lblStatus.Text = "";
			ReportValid();
		}
	}
}
