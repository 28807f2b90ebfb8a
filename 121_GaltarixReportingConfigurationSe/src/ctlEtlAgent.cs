/*
 * Binds a clsEtlSetting to the editor controls. The EtlSettings setter copies the settings into
 * the pickers, text boxes and URL list, and FieldChanged writes each later edit back to the same
 * object. The _loading flag keeps the setter's own control updates from being written back as
 * edits. Adding or removing a URL changes the settings' list and the list box together, then
 * raises the WSAUrls property change.
 */
using System;
using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Edits the ETL agent's settings of a configuration: the daily window for new ETL jobs, the
	/// wait between jobs, the purge interval and the web service URLs.
	/// </summary>
	public partial class ctlEtlAgent : UserControl
	{
		private clsEtlSetting _etlSettings;
		private bool _loading;

		public ctlEtlAgent()
		{
			InitializeComponent();
		}

		public clsEtlSetting EtlSettings
		{
			get { return _etlSettings; }
			set
			{
				_etlSettings = value;
				_loading = true;
				try
				{
					// The stored times are time-of-day spans. They are added to today's date
					// because the pickers hold full dates, and only TimeOfDay is read back when
					// the user edits them.
					dtpFrom.Value = DateTime.Today + _etlSettings.TimeFrom;
					dtpTo.Value = DateTime.Today + _etlSettings.TimeTo;
					txtWaitTime.Text = _etlSettings.WaitTime;
					txtPurgeInterval.Text = _etlSettings.PurgeInterval;
					lstUrls.Items.Clear();
					foreach (string url in _etlSettings.WSAUrls)
						lstUrls.Items.Add(url);
					if (lstUrls.Items.Count > 0)
						lstUrls.SelectedIndex = 0;
				}
				finally
				{
					_loading = false;
				}
			}
		}

		/// <summary>
		/// The URL selected in the list; empty when none is.
		/// </summary>
		public string GetSelectedURL()
		{
			return lstUrls.SelectedItem == null ? "" : lstUrls.SelectedItem.ToString();
		}

		private void FieldChanged(object sender, EventArgs e)
		{
			if (_loading || _etlSettings == null)
				return;
			if (sender == dtpFrom)
				_etlSettings.TimeFrom = dtpFrom.Value.TimeOfDay;
			else if (sender == dtpTo)
				_etlSettings.TimeTo = dtpTo.Value.TimeOfDay;
			else if (sender == txtWaitTime)
				_etlSettings.WaitTime = txtWaitTime.Text.Trim();
			else if (sender == txtPurgeInterval)
				_etlSettings.PurgeInterval = txtPurgeInterval.Text.Trim();
		}

		private void btnAddUrl_Click(object sender, EventArgs e)
		{
			string url = txtUrl.Text.Trim();
			// An empty URL, or one already in the list by exact match, is ignored, so the list
			// holds no duplicates.
			if (url == "" || _etlSettings.WSAUrls.Contains(url))
				return;
			_etlSettings.WSAUrls.Add(url);
			lstUrls.Items.Add(url);
			lstUrls.SelectedItem = url;
			txtUrl.Text = "";
			_etlSettings.FirePropertyChanged("WSAUrls");
		}

		private void btnRemoveUrl_Click(object sender, EventArgs e)
		{
			if (lstUrls.SelectedItem == null)
				return;
			string url = lstUrls.SelectedItem.ToString();
			_etlSettings.WSAUrls.Remove(url);
			lstUrls.Items.Remove(url);
			_etlSettings.FirePropertyChanged("WSAUrls");
		}
	}
}
