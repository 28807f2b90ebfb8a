/*
 * Fills a language list with the system-language entry followed by every neutral culture that has
 * a folder beside the program's assembly. A parallel list keeps the culture name for each entry at
 * the same index. Setting LanguageID selects the matching entry, and OK writes the selected
 * entry's culture name back into LanguageID.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Picks the user interface language: the system's own, or one of the languages whose
	/// resources lie beside the program. LanguageID holds the culture name ("" for the system's).
	/// </summary>
	public class Options : Form
	{
		private readonly ComboBox cboLanguage = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Location = new Point(120, 16), Width = 260 };
		/// <summary>
		/// Index i holds the culture name of combo entry i, so both lists must be filled in the
		/// same order.
		/// </summary>
		private readonly List<string> _languageIds = new List<string>();

		public Options()
		{
			Text = AppResources.OptionsCaption;
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(400, 100);

			// Index 0 pairs the empty culture name with the system-language entry.
			_languageIds.Add("");
			cboLanguage.Items.Add(AppResources.OptionsSystemLanguage);
			string folder = Path.GetDirectoryName(typeof(Options).Assembly.Location);
			foreach (CultureInfo culture in CultureInfo.GetCultures(CultureTypes.NeutralCultures))
			{
				// The invariant culture has an empty name and is skipped. A neutral culture counts
				// only when a folder of its name exists, for example "de" beside the assembly.
				if (culture.Name != "" && Directory.Exists(Path.Combine(folder, culture.Name)))
				{
					_languageIds.Add(culture.Name);
					cboLanguage.Items.Add(culture.NativeName);
				}
			}

			Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(224, 64) };
			Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(308, 64) };
			// With nothing selected the index is -1, so it falls back to 0 and LanguageID becomes
			// "".
			ok.Click += (sender, e) => LanguageID = _languageIds[cboLanguage.SelectedIndex < 0 ? 0 : cboLanguage.SelectedIndex];
			AcceptButton = ok;
			CancelButton = cancel;
			Controls.AddRange(new Control[] { new Label { Text = AppResources.OptionsLanguage, Location = new Point(12, 20), AutoSize = true }, cboLanguage, ok, cancel });
		}

		/// <summary>
		/// The culture name of the chosen language; "" for the system's.
		/// </summary>
		public string LanguageID
		{
			get { return _languageId; }
			set
			{
				// An unknown name selects the system entry but is still stored. For example,
				// setting "xx" shows the system language while LanguageID returns "xx" until OK is
				// pressed and writes "".
				_languageId = value ?? "";
				int index = _languageIds.IndexOf(_languageId);
				cboLanguage.SelectedIndex = index < 0 ? 0 : index;
			}
		}

		/// <summary>
		/// Before LanguageID is first set, the combo has no selection, so OK then yields "".
		/// </summary>
		private string _languageId = "";
	}
}
