/*
 * Lets a user edit a UserSettings object's snippet color, border color, border thickness,
 * error-text color and forced-field color. Start copies the settings into the controls and keeps a
 * load flag set while doing so, so the change handlers raise Modified only for user edits. Save
 * writes the control values back into the object Start received, so Start must come first.
 * Thickness is shown both in a trackbar limited to 0–5 and in a one-character text editor, and the
 * two are kept in step.
 */
using System;
using System.Windows.Forms;

namespace Galtarix.Correction.Controls
{
	public partial class ctlCorrectionUserSettings : UserControl
	{
		#region Standard members
		private UserSettings _usrSettings = null;
		/// <summary>
		/// While true, raiseModifiedEvent does nothing.
		/// </summary>
		private bool _duringLoad = false;
		public event EventHandler Modified;
		#endregion
		
		public ctlCorrectionUserSettings()
		{
			InitializeComponent();
		}

		#region Access
		public void Start(UserSettings userSettings)
		{
			_usrSettings = userSettings;
			_duringLoad = true;
			ucbBorder.Color = _usrSettings.SnippetBorderCollor;
			ucpSnippet.Color = _usrSettings.SnippetColor;
			utbTickness.Value = _usrSettings.Border;
			uteTickness.Value = utbTickness.Value;
			ucpErrText.Color = _usrSettings.ErrorTextColor;
			ucpForcedField.Color = _usrSettings.ForcedFieldCollor;
			_duringLoad = false;
		}

		public void Save()
		{
			_usrSettings.SnippetBorderCollor = ucbBorder.Color;
			_usrSettings.SnippetColor = ucpSnippet.Color;
			_usrSettings.Border = utbTickness.Value;
			_usrSettings.ErrorTextColor = ucpErrText.Color;
			_usrSettings.ForcedFieldCollor = ucpForcedField.Color;
		}
		#endregion

		#region helpers
		private void PropertyChanged(object sender, EventArgs e)
		{
			raiseModifiedEvent();
		}

		private void raiseModifiedEvent()
		{
			if (_duringLoad) return;
			if (Modified != null)
			{
				Modified(this, new EventArgs());
			}
		}
		#endregion

		#region event handlers
		private void uteTickness_ValueChanged(object sender, EventArgs e)
		{
			try
			{
				// Empty text counts as 0. Text that does not parse restores the trackbar value.
				// Anything else is clamped to 0–5.
				if (uteTickness.Text == string.Empty)
				{
					uteTickness.Text = "0";
				}
				short parsed;
				if (!short.TryParse(uteTickness.Text, out parsed))
				{
					uteTickness.Text = utbTickness.Value.ToString();
					return;
				}
				int aValue = parsed;
				if (aValue < 0)
				{
					aValue = 0;
				}
				if (aValue > 5)
				{
					aValue = 5;
				}
				utbTickness.Value = aValue;
				uteTickness.Value = aValue;
			}
			catch { }
		}

		private void utbTickness_ValueChanged(object sender, EventArgs e)
		{
            uteTickness.Text = utbTickness.Value.ToString();
			raiseModifiedEvent();
		}

		private void uteTickness_KeyPress(object sender, KeyPressEventArgs e)
		{
			// Only digits and control keys such as Backspace reach the editor; other keys are
			// swallowed.
			if (!char.IsDigit(e.KeyChar) && !char.IsControl(e.KeyChar))
			{
                e.Handled = true;
			}
		}
		#endregion
	}
}
