/*
 * Lets an administrator edit one database's server-side settings: load on demand with an unload
 * timer, an automatic update schedule (hourly interval, daily hour or weekly days and hours), an
 * optional stored procedure for that update, and whether a failed import puts the database into an
 * error state. The constructor connects through ConnectionHelper, fills the controls in
 * InitializeMembers, loads the stored values in ReloadDBSettingsAtStart and then calls UpdateGUI
 * to enable and show the matching controls. The two time boxes always hold three items, the next,
 * current and previous minute, which CheckTimeValue and FillTimeComboBox rebuild after each
 * change, with m_bDisallowEvent blocking re-entry. OK sends the values back through the proxy, and
 * the proxy is closed when the form closes.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;


namespace Galtarix.QUANODOR.AdministrationUI
{
	public partial class GeneralSettingsForm : Form
	{
		/// <summary>
		/// Used both to build the time strings and to split them again in CheckTimeValue, so both
		/// sides always agree on the separator.
		/// </summary>
		static char TimeDelimiter = ':';
		/// <summary>
		/// Hour limit passed as maxHoursAllowed when checking the unload timer box, so it accepts
		/// times up to 48 hours.
		/// </summary>
		private uint m_MAX_HOUR_FOR_UNLOAD = 48;
		/// <summary>
		/// Hour limit for the hourly update interval; 168 is 7 × 24, one week.
		/// </summary>
		private uint m_MAX_HOUR_FOR_HOURLY = 168;

		#region members

		private string m_DatabaseName;
		private LoginCredentials m_LoginCredentials;
		/// <summary>
		/// Stays null when the connection fails; ReloadDBSettingsAtStart and
		/// CloseQuanodorConnection check for that.
		/// </summary>
		private QUANODORConfigProxy m_ServerConfiguration;

		/// <summary>
		/// Internal so other types in the assembly can read them; InitializeMembers resets both to
		/// false.
		/// </summary>
		internal bool m_ExitBecauseOfBadLogincredential { get; set; }
		internal bool m_LoginCredentialsChanged { get; set; }
		/// <summary>
		/// Index last reached in the unload box, recorded only when SelectedIndex is a real step (0
		/// to 2).
		/// </summary>
		private int m_CurrentItemUnloadTimeBox;
		private int m_CurrentItemHourlyTimeBox;

		/// <summary>
		/// Re-entry guard: CheckTimeValue rewrites the box items and SelectedIndex, which raises
		/// SelectedItemChanged again, and while this is true the nested call returns at once.
		/// </summary>
		private bool m_bDisallowEvent;
		/// <summary>
		/// Set from the database properties; when true, the automatic update checkbox is disabled
		/// and OK skips the AutomaticUpdate call.
		/// </summary>
		private bool m_bUseUploadFile;
		/// <summary>
		/// Becomes true only for relational MSSql or Others databases and gates the stored
		/// procedure controls in UpdateGUI.
		/// </summary>
		private bool m_AbleToUseStoredProcedure;

		/// <summary>
		/// Minute value accepted, and clamped to, when the hour equals the maximum in
		/// CheckTimeValue and FillTimeComboBox.
		/// </summary>
		private uint m_MAX_MINUTES;

		#endregion

		#region constructor

		public GeneralSettingsForm(LoginCredentials oLoginCredentials, string DatabaseName)
		{
			InitializeComponent();

			// The designer nests panelHourly inside panelDaily inside panelWeekly; hiding a parent
			// would hide its children, so all three become siblings here and UpdateGUI can show
			// exactly one.
			panelDaily.Parent = splitContainer1.Panel2;
			panelHourly.Parent = splitContainer1.Panel2;
			panelWeekly.Parent = splitContainer1.Panel2;
			try
			{
				// Must run first: it creates the proxy and fills the time combo boxes that
				// ReloadDBSettingsAtStart then selects into.
				InitializeMembers(oLoginCredentials, DatabaseName);

				toolTip1.SetToolTip(label_UseStoredProcedure, MainAdministrationDialog_lng.StoredprocedureForAutoUpdate);
				toolTip1.SetToolTip(comboBox_StoredProcedure, MainAdministrationDialog_lng.StoredprocedureForAutoUpdate);

				// The radio buttons raise only Click, so setting Checked in code never calls
				// UpdateGUI; it is called explicitly once the stored settings are in place.
				ReloadDBSettingsAtStart();
				UpdateGUI();
			}
			catch (ExceptionTimeOut)
			{
				// do nothing
			}
			catch (Exception ex)
			{
				// Any other failure while loading ends the dialog with Abort.
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
				this.DialogResult = DialogResult.Abort;
				this.Close();
			}
		}

		#endregion

		#region private methods

		/// <summary>
		/// Does nothing when no connection was made.
		/// </summary>
		private void CloseQuanodorConnection()
		{
			if (null != m_ServerConfiguration)
			{
                m_ServerConfiguration.CloseProxy();
			}
		}

		private void InitializeMembers(LoginCredentials credentials, String DatabaseName)
		{
			// Keeps its own LoginCredentials instance; the connection below still reads the
			// argument.
			m_LoginCredentials = new LoginCredentials(credentials);
			m_DatabaseName = DatabaseName;
			m_bDisallowEvent = false;
			m_ExitBecauseOfBadLogincredential = false;
			m_LoginCredentialsChanged = false;
			m_AbleToUseStoredProcedure = false;
			
			m_ServerConfiguration = null;

			// 60-minute steps give 24 entries, one per hour of the day.
			List<string> timingList = FillTimingList(60);

			try
			{
				m_ServerConfiguration = ConnectionHelper.Connect (credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword (), true);
			}
			catch (Exception ex)
			{
				// The dialog is asked to close but the method goes on, so the controls are still
				// filled and m_ServerConfiguration stays null.
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
				this.DialogResult = DialogResult.Abort;
				this.Close();
				
			}
			
			// Appends the database name in quotes to the designer title; OpenHelp passes this text
			// on.
			this.Text = this.Text + " '" + m_DatabaseName + "'";

			// Item 0 is always the next larger time, 1 the current one and 2 the previous one; the
			// up button moves to a lower index, so stepping up selects item 0 and
			// SelectedItemChanged re-centres the list.
			domainUpDown_UnloadTime.Items.Clear();
			domainUpDown_UnloadTime.Items.Add("1" + TimeDelimiter + "01");
			domainUpDown_UnloadTime.Items.Add("1" + TimeDelimiter + "00");
			domainUpDown_UnloadTime.Items.Add("0" + TimeDelimiter + "59");
			// Index 1 shows "1:00" as the starting value.
			this.m_CurrentItemUnloadTimeBox = 1;
			
			domainUpDown_UnloadTime.SelectedIndex = m_CurrentItemUnloadTimeBox;

			domainUpDown_Hourly.Items.Clear();
			domainUpDown_Hourly.Items.Add("1" + TimeDelimiter + "01");
			domainUpDown_Hourly.Items.Add("1" + TimeDelimiter + "00");
			domainUpDown_Hourly.Items.Add("0" + TimeDelimiter + "59");

			this.m_CurrentItemHourlyTimeBox = 1;
			
			domainUpDown_Hourly.SelectedIndex = m_CurrentItemHourlyTimeBox;		
			
			// ToArray gives each combo box its own array; index 0 is the first entry, midnight.
			comboBox_HourlyDaily.Items.AddRange(timingList.ToArray());
			comboBox_HourlyDaily.SelectedIndex = 0;
				
			comboBox_TimingMonday.Items.AddRange(timingList.ToArray());
			comboBox_TimingMonday.SelectedIndex = 0;
			comboBox_TimingThuesday.Items.AddRange(timingList.ToArray());
			comboBox_TimingThuesday.SelectedIndex = 0;
			comboBox_TimingWednesday.Items.AddRange(timingList.ToArray());
			comboBox_TimingWednesday.SelectedIndex = 0;
			comboBox_TimingThursday.Items.AddRange(timingList.ToArray());
			comboBox_TimingThursday.SelectedIndex = 0;
			comboBox_TimingFriday.Items.AddRange(timingList.ToArray());
			comboBox_TimingFriday.SelectedIndex = 0;
			comboBox_TimingSaturday.Items.AddRange(timingList.ToArray());
			comboBox_TimingSaturday.SelectedIndex = 0;
			comboBox_TimingSunday.Items.AddRange(timingList.ToArray());
			comboBox_TimingSunday.SelectedIndex = 0;
		}

		#endregion

		#region GUI events

		/// <summary>
		/// Re-enables the unload box to match the checkbox.
		/// </summary>
		private void checkBoxLoadOnDemand_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				UpdateGUI();
			}
			catch (Exception ex)
			{
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void checkBox_UseAutoUpdate_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				UpdateGUI();
			}
			catch (Exception ex)
			{
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Shared by all three radio buttons through Click, so only user clicks reach it.
		/// </summary>
		private void radioButton_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				UpdateGUI();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}


		/// <summary>
		/// SelectedIndex is -1 while typed text matches no item, so only real up/down steps are
		/// checked here.
		/// </summary>
		private void domainUpDown_UnloadTime_SelectedItemChanged(object sender, EventArgs e)
		{
			try
			{
				int itemIndex = domainUpDown_UnloadTime.SelectedIndex;

				if (itemIndex >= 0 && itemIndex < 3)
				{
					m_CurrentItemUnloadTimeBox = itemIndex;

					uint lhour = 0;
					uint lmin = 0;
					// Parses the newly selected text and rebuilds the three items around it; the
					// result is not used here.
					CheckTimeValue(out lhour, out lmin, domainUpDown_UnloadTime, m_MAX_HOUR_FOR_UNLOAD);
				}

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Enter commits typed text; the unload box has no Leave handler, so text typed and left
		/// without Enter is checked only when OK is pressed.
		/// </summary>
		private void domainUpDown_UnloadTime_KeyPress(object sender, KeyPressEventArgs e)
		{
			try
			{
				if (e.KeyChar == '\r')
				{
					uint lhour = 0;
					uint lmin = 0;
					CheckTimeValue(out lhour, out lmin, domainUpDown_UnloadTime, m_MAX_HOUR_FOR_UNLOAD);
				}

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void domainUpDown_Hourly_SelectedItemChanged(object sender, EventArgs e)
		{
			try
			{
				int itemIndex = domainUpDown_Hourly.SelectedIndex;

				if (itemIndex >= 0 && itemIndex < 3)
				{
					m_CurrentItemHourlyTimeBox = itemIndex;

					uint lhour = 0;
					uint lmin = 0;
					CheckTimeValue(out lhour, out lmin, domainUpDown_Hourly, m_MAX_HOUR_FOR_HOURLY);
				}

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Normalises the hourly interval when focus leaves the box, so typed text is rewritten
		/// even without Enter.
		/// </summary>
		private void domainUpDown_Hourly_Leave(object sender, EventArgs e)
		{
			try
			{
				uint lhour = 0;
				uint lmin = 0;
				CheckTimeValue(out lhour, out lmin, domainUpDown_Hourly, m_MAX_HOUR_FOR_HOURLY);

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void domainUpDown_Hourly_KeyPress(object sender, KeyPressEventArgs e)
		{
			try
			{
				if (e.KeyChar == '\r')
				{
					uint lhour = 0;
					uint lmin = 0;
					CheckTimeValue(out lhour, out lmin, domainUpDown_Hourly, m_MAX_HOUR_FOR_HOURLY);
				}

			}
			catch (Exception ex)
			{
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		                
		/// <summary>
		/// Validates the controls, builds the settings and sends them to the server; the dialog
		/// closes with OK only if every step succeeds.
		/// </summary>
		private void button_Ok_Click(object sender, EventArgs e)
		{
			try
			{
				uint lhour = 0;
				uint lmin = 0;
				TimeSpan loadOnDemandHours;
				AutomaticUpdate autoUpdate = null;

				// Load Settings

				if (checkBoxLoadOnDemand.Checked)
				{
					// An invalid unload time sends nothing: focus returns to the box and the form
					// stays open.
					if (CheckTimeValue(out lhour, out lmin, domainUpDown_UnloadTime, m_MAX_HOUR_FOR_UNLOAD))
					{
						loadOnDemandHours = new TimeSpan((int)lhour, (int)lmin, 0);
					}
					else
					{
						domainUpDown_UnloadTime.Focus();
						return;
					}
				}
				else
				{
					// With load on demand off, a one-hour timer is sent together with the disabled
					// flag.
					loadOnDemandHours = new TimeSpan(1, 0, 0);
				}

				// AutomaticUpdate
				autoUpdate = new AutomaticUpdate();

				autoUpdate.UseAutomaticUpdate = checkBox_UseAutoUpdate.Checked;
				

				if (radioButton_Daily.Checked)
				{
					autoUpdate.UpdateType = eAutomaticUpdateType.eDaily;
					// The entry was made by ToShortTimeString in the current culture, so parsing
					// in the same culture gets back its hour; minutes are always 0.
					DateTime timeSelected = DateTime.Parse(comboBox_HourlyDaily.SelectedItem.ToString());
					DayAndHour dayAdd = new DayAndHour(DayOfWeek.Sunday, timeSelected.Hour, 0); //the day is unnecessary
					autoUpdate.UpdateAt.Add(dayAdd);
				}
				else if (radioButton_Hourly.Checked)
				{
					autoUpdate.UpdateType = eAutomaticUpdateType.eHourly;
					
					// An invalid interval is saved as one hour; CheckTimeValue has already
					// rewritten the box to its clamped value.
					if (!CheckTimeValue(out lhour, out lmin, domainUpDown_Hourly, m_MAX_HOUR_FOR_HOURLY))
					{
						lhour = 1;
						lmin = 0;
					}
					DayAndHour dayAdd = new DayAndHour(DayOfWeek.Sunday, (int)lhour, (int)lmin); //the day is unnecessary
					autoUpdate.UpdateAt.Add(dayAdd);

				}
				else if (radioButton_Weekly.Checked)
				{
					autoUpdate.UpdateType = eAutomaticUpdateType.eWeekly;
					// One entry per checked day, each with that day's selected hour; unchecked
					// days add nothing.
					if (checkBox_Monday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingMonday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Monday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Tuesday.Checked)
					{
						// Tuesday's hour is read from comboBox_TimingThuesday.
						DateTime timeSelected = DateTime.Parse(comboBox_TimingThuesday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Tuesday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Wednesday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingWednesday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Wednesday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Thursday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingThursday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Thursday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Friday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingFriday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Friday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Saturday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingSaturday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Saturday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
					if (checkBox_Sunday.Checked)
					{
						DateTime timeSelected = DateTime.Parse(comboBox_TimingSunday.SelectedItem.ToString());
						DayAndHour dayAdd = new DayAndHour(DayOfWeek.Sunday, timeSelected.Hour, 0);
						autoUpdate.UpdateAt.Add(dayAdd);
					}
				}
				else
				{
					// Reached only when no schedule radio button is checked; nothing is sent.
					MessageBox.Show(MainAdministrationDialog_lng.BadAutomaticUpdateSettings, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
					return;
				}

				// Calls run in this order and each reaches the server on its own, so if a later
				// call throws the earlier ones have already been applied.
				m_ServerConfiguration.LoadOnDemand(m_DatabaseName, checkBoxLoadOnDemand.Checked, loadOnDemandHours);
				
				
				// Databases fed from uploaded files keep their automatic update settings
				// unchanged.
				if (!m_bUseUploadFile)
				{
					string storedProcedure = String.Empty;
					if (null != comboBox_StoredProcedure.SelectedItem)
					{
						storedProcedure = comboBox_StoredProcedure.SelectedItem.ToString();
					}
					//executes either set autoupdate relational with storedprocedure or non relational
					m_ServerConfiguration.AutomaticUpdate(m_DatabaseName, autoUpdate, storedProcedure);
				}
				m_ServerConfiguration.GoInErrorStateWhenImportFails(m_DatabaseName, checkBox_ErrorManagement.Checked);
				// Set last so the modal dialog closes only after all calls returned; a timeout or
				// other exception leaves it open.
				this.DialogResult = DialogResult.OK;

			}
			catch (ExceptionTimeOut)
			{
				// Nothing to do
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Closes with Cancel without sending anything to the server.
		/// </summary>
		private void button_Cancel_Click(object sender, EventArgs e)
		{
			try
			{
				this.DialogResult = DialogResult.Cancel;
				this.Close();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		private void button_Help_Click(object sender, EventArgs e)
		{
			OpenHelp();
		}

		/// <summary>
		/// F1 pressed anywhere in the form opens the help page.
		/// </summary>
		private void Frm_GeneralSettings_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
		{
			if (e.KeyCode == Keys.F1)
			{
				OpenHelp();
			}
		}

		private void Frm_GeneralSettings_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			OpenHelp();
		}

		#endregion

		#region internal functions

		/// <summary>
		/// Derives every enabled and visible state from the checkboxes, the radio buttons and the
		/// two flags read from the database.
		/// </summary>
		private void UpdateGUI()
		{
			domainUpDown_UnloadTime.Enabled = this.checkBoxLoadOnDemand.Checked;
			checkBox_UseAutoUpdate.Enabled = !m_bUseUploadFile;
			// The schedule choices and panels can be used only when automatic update is on and the
			// database does not use an uploaded file.
			splitContainer1.Enabled = this.checkBox_UseAutoUpdate.Checked && !m_bUseUploadFile;
			panelHourly.Visible = radioButton_Hourly.Checked;
			panelDaily.Visible = radioButton_Daily.Checked;
			panelWeekly.Visible = radioButton_Weekly.Checked;

			// Stored procedures can be picked only for relational MSSql or Others databases with
			// automatic update on.
			label_UseStoredProcedure.Enabled = checkBox_UseAutoUpdate.Checked && m_AbleToUseStoredProcedure;
			comboBox_StoredProcedure.Enabled = checkBox_UseAutoUpdate.Checked && m_AbleToUseStoredProcedure;
			

		}

		/// <summary>
		/// Parses the box text as hours[:minutes], reports whether it lies in range, and always
		/// rewrites the box to a normalised value. Example with max 48: "2:30" returns true with
		/// items "2:31", "2:30", "2:29"; "abc" returns false and shows 1:00; "0:00" returns false
		/// and shows 0:01.
		/// </summary>
		private bool CheckTimeValue(out uint hour, out uint minute, DomainUpDown timeItem, uint maxHoursAllowed)
		{
			bool bRetVal = false;
			string s = timeItem.Text;
			string[] splitted;
			bool bMissformatted = true;

			hour = 1;
			minute = 0;

			// Nested call raised by the box rewrite below: returns false with the 1:00 defaults
			// and changes nothing.
			if (m_bDisallowEvent)
			{
				return false;
			}

			m_bDisallowEvent = true;

			try
			{
			if (!String.IsNullOrEmpty(s))
			{
				splitted = s.Split(TimeDelimiter);

				// bMissformatted stays true only while every character is a digit or the
				// delimiter.
				for (int i = 0; i < s.Length; i++)
				{
					if ((s[i] < '0' || s[i] > '9') && s[i] != TimeDelimiter)
					{
						bMissformatted = false;
						break;
					}
				}

				// Any other character falls back to 1:00.
				if (!bMissformatted)
				{
					hour = 1;
					minute = 0;
				}
				else if (splitted.Length == 1)
				{
					// Text without a delimiter is a whole number of hours; "5" gives 5:00, while
					// an empty part keeps 1.
					if (!String.IsNullOrEmpty(splitted[0]))
					{
						hour = UInt32.Parse(splitted[0]);
					}
					else
					{
						hour = 1;
					}
					minute = 0;
				}
				else
				{
					// Only the first two parts are read, so "2:30:15" is taken as 2:30; ":45"
					// gives 0:45.
					if (!String.IsNullOrEmpty(splitted[0]))
					{
						// A digit run too large for uint throws OverflowException; the finally
						// below clears the guard, the box is not rewritten and the caller shows
						// the message.
						hour = UInt32.Parse(splitted[0]);
					}
					else
					{
						hour = 0;
					}

					if (!String.IsNullOrEmpty(splitted[1]))
					{
						minute = UInt32.Parse(splitted[1]);
					}
					else
					{
						minute = 0;
					}
				}

				if (bMissformatted)
				{
					// Accepted are hours below the maximum with minutes 0 to 59, or exactly the
					// maximum hour with m_MAX_MINUTES; 0:00 is always rejected.
					if ((minute < 60 && hour < maxHoursAllowed) || (minute == m_MAX_MINUTES && hour == maxHoursAllowed))
					{
						if (minute != 0 || hour != 0)
						{
							bRetVal = true;
						}
					}
				}
			}

			// Runs for valid and invalid input alike and passes back the clamped values through
			// hour and minute.
			FillTimeComboBox(ref hour, ref minute, timeItem, maxHoursAllowed);
			}
			finally
			{
				m_bDisallowEvent = false;
			}

			return bRetVal;
		}

		/// <summary>
		/// Clamps hour and minute to the allowed range, then writes next, current and previous
		/// minute into items 0, 1 and 2 and selects the current one.
		/// </summary>
		private void FillTimeComboBox(ref uint hour, ref uint minute, DomainUpDown timeItem, uint maxHoursAllowed)
		{
			uint prevHour = 0;
			uint nextHour = 0;
			uint nextMin = 0;
			uint prevMin = 0;

			string prevTime = String.Empty;
			string currentTime = String.Empty;
			string nextTime = String.Empty;

			int selectItem = 1;

			// to avoid that everything breaks down.
			if (hour > maxHoursAllowed)
			{
				hour = maxHoursAllowed;
				minute = 0;
			}
			else if (hour == maxHoursAllowed)
			{
				if (minute > m_MAX_MINUTES)
				{
					minute = m_MAX_MINUTES;
				}
			}

			if (minute > 59)
			{
				minute = 59;
			}

			// Bumping 0:00 to 0:01 also means hour is at least 1 whenever minute is 0, so hour - 1
			// below never wraps the uint.
			if (hour == 0 && minute == 0)
			{
				minute = 1;
			}

			if (hour == maxHoursAllowed && minute == 59)
			{
				nextTime = hour.ToString() + TimeDelimiter + minute.ToString();
				currentTime = hour.ToString() + TimeDelimiter + (minute - 1).ToString();
				prevTime = hour.ToString() + TimeDelimiter + (minute - 2).ToString();
				selectItem = 0;
			}

			if (hour == 0 && minute == 1)
			{
				prevTime = hour.ToString() + TimeDelimiter + minute.ToString();
				currentTime = hour.ToString() + TimeDelimiter + (minute + 1).ToString();
				nextTime = hour.ToString() + TimeDelimiter + (minute + 2).ToString();
				selectItem = 2;
			}

			// Neighbours roll over the hour: 3:00 gives 3:01 and 2:59, 4:59 gives 5:00 and 4:58,
			// 5:07 gives 5:08 and 5:06.
			if (minute == 0)
			{
				nextHour = hour;
				nextMin = 1;
				prevHour = hour - 1;
				prevMin = 59;
			}
			else if (minute == 59)
			{
				nextHour = hour + 1;
				nextMin = 0;
				prevHour = hour;
				prevMin = 58;
			}
			else
			{
				nextHour = hour;
				nextMin = minute + 1;
				prevHour = hour;
				prevMin = minute - 1;
			}

			selectItem = 1;

			// Minutes are padded to two digits and hours are not, so 5:07 shows "5:08", "5:07",
			// "5:06".
			nextTime = nextHour.ToString() + TimeDelimiter;
			if (nextMin < 10)
			{
				nextTime += "0";
			}
			nextTime += nextMin.ToString();
			
			currentTime = hour.ToString() + TimeDelimiter;
			if (minute < 10)
			{
				currentTime += "0";
			}
			currentTime += minute.ToString();

			prevTime = prevHour.ToString() + TimeDelimiter;
			if (prevMin < 10)
			{
				prevTime += "0";
			}
			prevTime += prevMin.ToString();
			

			// Needs three existing items, added in InitializeMembers; setting SelectedIndex raises
			// SelectedItemChanged, which the guard turns into a no-op while CheckTimeValue is
			// running.
			timeItem.Items[0] = nextTime;
			timeItem.Items[1] = currentTime;
			timeItem.Items[2] = prevTime;
			timeItem.SelectedIndex = selectItem;
		}

		/// <summary>
		/// Copies the stored settings of the database into the controls; does nothing without a
		/// connection.
		/// </summary>
		private void ReloadDBSettingsAtStart()
		{
			if (null != m_ServerConfiguration)
			{
				DatabaseProperties dbProps = null;
				eDatabaseConfigurationStatus iRetVal = eDatabaseConfigurationStatus.Created;
				// Settings are read only from a database in the Ready state; any other state ends
				// the dialog below.
				iRetVal = m_ServerConfiguration.GetDatabaseStatus(m_DatabaseName);
				if (iRetVal == eDatabaseConfigurationStatus.Ready)
				{
					dbProps = m_ServerConfiguration.GetDatabaseProperties(m_DatabaseName);

					m_bUseUploadFile = dbProps.UseUploadedFile;
					checkBoxLoadOnDemand.Checked = dbProps.LoadDatabaseOnDemand;
					// TotalHours is truncated and the remainder shown as minutes: 90 minutes gives
					// 1 and 30, shown as "1:30".
					int hour = (int)dbProps.LoadOnDemandTimer.TotalHours;
					int min = dbProps.LoadOnDemandTimer.Minutes;

					string strHour = hour.ToString() + TimeDelimiter;
					if (min < 10)
					{
						strHour += "0";
					}
					strHour += min.ToString();
					this.domainUpDown_UnloadTime.Text = strHour;

					AutomaticUpdate autoUpdate = dbProps.AutomaticUpdate;
					// No stored schedule leaves the radio buttons at the designer default, Daily.
					if (null == autoUpdate)
					{
						//just unchecked the useAUtomaticUpdate
						checkBox_UseAutoUpdate.Checked = false;
					}
					else
					{
						checkBox_UseAutoUpdate.Checked = dbProps.AutomaticUpdate.UseAutomaticUpdate;

						if (autoUpdate.UpdateType == eAutomaticUpdateType.eHourly)
						{
							if (autoUpdate.UpdateAt.Count > 0)
							{
								uint lhour = (uint)autoUpdate.UpdateAt[0].Hour;
								uint lmin = (uint)autoUpdate.UpdateAt[0].Min;
								// Rebuilds the hourly box around the stored interval, clamped as
								// for typed input.
								FillTimeComboBox(ref lhour, ref lmin, domainUpDown_Hourly, m_MAX_HOUR_FOR_HOURLY);

							}
							radioButton_Hourly.Checked = true;
						}
						else if (autoUpdate.UpdateType == eAutomaticUpdateType.eDaily)
						{
							if (autoUpdate.UpdateAt.Count > 0)
							{
								// Formats the stored hour the same way FillTimingList does so
								// FindString finds the entry; a miss gives -1 and clears the
								// selection, and an hour outside 0 to 23 throws into the
								// constructor's handler.
								DateTime dateTime = new DateTime(1, 1, 1, autoUpdate.UpdateAt[0].Hour, 0, 0, DateTimeKind.Local);
								int indexInCB = comboBox_HourlyDaily.FindString(dateTime.ToShortTimeString());
								comboBox_HourlyDaily.SelectedIndex = indexInCB;
							}
							radioButton_Daily.Checked = true;
						}
						else if (autoUpdate.UpdateType == eAutomaticUpdateType.eWeekly)
						{
							// Checks the box and selects the hour for each stored day; days not
							// listed keep their designer state.
							foreach (DayAndHour day in autoUpdate.UpdateAt)
							{

								switch (day.Day)
								{
									case DayOfWeek.Monday:
										{
											checkBox_Monday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingMonday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingMonday.SelectedIndex = indexInCB;
										}
										break;

									case DayOfWeek.Tuesday:
										{
											checkBox_Tuesday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingThuesday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingThuesday.SelectedIndex = indexInCB;
										}
										break;
									case DayOfWeek.Wednesday:
										{
											checkBox_Wednesday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingWednesday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingWednesday.SelectedIndex = indexInCB;
										}
										break;
									case DayOfWeek.Thursday:
										{
											checkBox_Thursday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingThursday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingThursday.SelectedIndex = indexInCB;
										}
										break;
									case DayOfWeek.Friday:
										{
											checkBox_Friday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingFriday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingFriday.SelectedIndex = indexInCB;
										}
										break;
									case DayOfWeek.Saturday:
										{
											checkBox_Saturday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingSaturday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingSaturday.SelectedIndex = indexInCB;
										}
										break;
									case DayOfWeek.Sunday:
										{
											checkBox_Sunday.Checked = true;
											DateTime dateTime = new DateTime(1, 1, 1, day.Hour, 0, 0, DateTimeKind.Local);
											int indexInCB = comboBox_TimingSunday.FindString(dateTime.ToShortTimeString());
											comboBox_TimingSunday.SelectedIndex = indexInCB;
										}
										break;

								}

							}
							radioButton_Weekly.Checked = true;
						}
						else
						{
							// Unknown schedule type: the user is told, and the remaining settings
							// still load.
							MessageBox.Show(MainAdministrationDialog_lng.BadAutomaticUpdateSettings, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
						}
					}

					if (dbProps.LastImportTime.Ticks > 0)
					{

						// Appends to the designer label text instead of replacing it, so a second
						// call would add a second value.
						label_LastImportTime.Text += " " + dbProps.LastImportTime.ToString();

					}
					else
					{
						label_LastImportTime.Text += "     -";
					}

					//if relationalsettings then add the storedprocedures
					if (dbProps.DatabaseType == eDatabaseType.RelationalDBServer && null != dbProps.RelationalDatabaseSettings)
					{
						// Only these two relational server types get a stored procedure list.
						if (dbProps.RelationalDatabaseSettings.Type == eRelationalServerType.MSSql ||
							dbProps.RelationalDatabaseSettings.Type == eRelationalServerType.Others)
						{
							m_AbleToUseStoredProcedure = true;

							string storedProcCurrentlySet = dbProps.RelationalDatabaseSettings.StoredProcedureForAutomaticImport;

							FillStoredProcedureCombox(dbProps.RelationalDatabaseSettings);

							// The stored name is selected only if the server still lists it;
							// otherwise the empty first entry stays selected.
							if (comboBox_StoredProcedure.Items.Contains(storedProcCurrentlySet))
							{
								int index = comboBox_StoredProcedure.Items.IndexOf(storedProcCurrentlySet);
								comboBox_StoredProcedure.SelectedIndex = index;
							}
						}
					}
					this.checkBox_ErrorManagement.Checked = dbProps.GoInErrorStateWhenImportFails;
				}
				else
				{
					// DBNotReady gets the database name as its format argument.
					MessageBox.Show(String.Format(MainAdministrationDialog_lng.DBNotReady, m_DatabaseName),
							MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
					this.DialogResult = DialogResult.Abort;
					this.Close();
				}
			}
		}

		void FillStoredProcedureCombox(RelationalConnectionObject relationalConnectionObject)
		{
			if (null != relationalConnectionObject)
			{
				// Asks the server for the procedures of that relational connection; a null or
				// empty result leaves the combo box empty, so OK sends String.Empty.
				List<string> storedProcedures = m_ServerConfiguration.GetOnlyStoredProcedureFromRelationalDatabase(relationalConnectionObject);

				if (null != storedProcedures && storedProcedures.Count > 0)
				{
					storedProcedures.Insert(0, String.Empty); // allow an empty field
					comboBox_StoredProcedure.DataSource = storedProcedures;
					comboBox_StoredProcedure.Refresh();
					comboBox_StoredProcedure.SelectedIndex = 0; // by default select an empty value
				}
			}
		}

		/// <summary>
		/// Opens the context sensitive help to the content form this settings.
		/// </summary>
        private void OpenHelp()
		{
			// Help failures are shown to the user and do not close the form.
			try
			{
                // ID of the general settings webpage.
				HelpAccessor.ShowWebHelp(7020, this.Text);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Builds the day's times at the given step in the current culture's short time format; 60
		/// gives 24 entries, i = 13 giving 13:00.
		/// </summary>
		private List<string> FillTimingList(int TimeGranularityInMinutes)
		{
			List<string> ret = new List<string>();

			int timeDiff = TimeGranularityInMinutes;
			int nTimings = (24 * 60) / timeDiff;

			for (int i = 0; i < nTimings; i++)
			{
				int hours = (i * timeDiff) / 60;
				int minutes = (i * timeDiff) % 60;
				DateTime dt = new DateTime(1, 1, 1, hours, minutes, 0, DateTimeKind.Local);
				// The value is already Local, so ToLocalTime leaves it unchanged and only the
				// formatting matters.
				string timeValue = dt.ToLocalTime().ToShortTimeString();
				ret.Add(timeValue);
			}
			return ret;
		}

        /// <summary>
        /// Runs for OK, Cancel and Abort alike, so the proxy is closed on every exit path.
        /// </summary>
        private void GeneralSettingsForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // end connections to tcp when form is closed
            this.CloseQuanodorConnection();
        }
		#endregion
	}
}
