using Infragistics.Win;

namespace Galtarix.Correction.Controls
{
    public partial class ctlCorrectionUserSettings
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlCorrectionUserSettings));
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            UltraGroupBox1 = new Infragistics.Win.Misc.UltraGroupBox();
            uteTickness = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            utbTickness = new Infragistics.Win.UltraWinEditors.UltraTrackBar();
            ulbThick = new Infragistics.Win.Misc.UltraLabel();
            ucbBorder = new Infragistics.Win.UltraWinEditors.UltraColorPicker();
            ulbBorderC = new Infragistics.Win.Misc.UltraLabel();
            ucpSnippet = new Infragistics.Win.UltraWinEditors.UltraColorPicker();
            ulbSnippet = new Infragistics.Win.Misc.UltraLabel();
            ultraGroupBox2 = new Infragistics.Win.Misc.UltraGroupBox();
            ulbErrClr = new Infragistics.Win.Misc.UltraLabel();
            ucpErrText = new Infragistics.Win.UltraWinEditors.UltraColorPicker();
            ultraGroupBox3 = new Infragistics.Win.Misc.UltraGroupBox();
            ulbForcedClr = new Infragistics.Win.Misc.UltraLabel();
            ucpForcedField = new Infragistics.Win.UltraWinEditors.UltraColorPicker();
            ((System.ComponentModel.ISupportInitialize)UltraGroupBox1).BeginInit();
            UltraGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)uteTickness).BeginInit();
            ((System.ComponentModel.ISupportInitialize)utbTickness).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ucbBorder).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ucpSnippet).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ultraGroupBox2).BeginInit();
            ultraGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)ucpErrText).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ultraGroupBox3).BeginInit();
            ultraGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)ucpForcedField).BeginInit();
            this.SuspendLayout();
            // 
            // UltraGroupBox1
            // 
            this.UltraGroupBox1.AccessibleDescription = null;
            this.UltraGroupBox1.AccessibleName = null;
            resources.ApplyResources(this.UltraGroupBox1, "UltraGroupBox1");
            this.UltraGroupBox1.BackgroundImage = null;
            this.UltraGroupBox1.Controls.Add(this.uteTickness);
            this.UltraGroupBox1.Controls.Add(this.utbTickness);
            this.UltraGroupBox1.Controls.Add(this.ulbThick);
            this.UltraGroupBox1.Controls.Add(this.ucbBorder);
            this.UltraGroupBox1.Controls.Add(this.ulbBorderC);
            this.UltraGroupBox1.Controls.Add(this.ucpSnippet);
            this.UltraGroupBox1.Controls.Add(this.ulbSnippet);
            this.UltraGroupBox1.Font = null;
            this.UltraGroupBox1.Name = "UltraGroupBox1";
            this.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP;
            // 
            // uteTickness
            // 
            this.uteTickness.AccessibleDescription = null;
            this.uteTickness.AccessibleName = null;
            resources.ApplyResources(this.uteTickness, "uteTickness");
            this.uteTickness.BackgroundImage = null;
            this.uteTickness.Font = null;
            this.uteTickness.MaxLength = 1;
            this.uteTickness.Name = "uteTickness";
            this.uteTickness.ValueChanged += new System.EventHandler(this.uteTickness_ValueChanged);
            this.uteTickness.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.uteTickness_KeyPress);
            // 
            // utbTickness
            // 
            this.utbTickness.AccessibleDescription = null;
            this.utbTickness.AccessibleName = null;
            resources.ApplyResources(this.utbTickness, "utbTickness");
            appearance4.BackColor = System.Drawing.Color.White;

            resources.ApplyResources(appearance4, "appearance4");
            resources.ApplyResources(appearance4.FontData, "appearance4.FontData");
            appearance4.ForceApplyResources = "FontData|";
            this.utbTickness.Appearance = appearance4;
            this.utbTickness.BackgroundImage = null;
            this.utbTickness.Font = null;
            this.utbTickness.LargeChange = 2;
            this.utbTickness.MaxValue = 5;
            this.utbTickness.Name = "utbTickness";
            this.utbTickness.ValueChanged += new System.EventHandler(this.utbTickness_ValueChanged);
            // 
            // ulbThick
            // 
            this.ulbThick.AccessibleDescription = null;
            this.ulbThick.AccessibleName = null;
            resources.ApplyResources(this.ulbThick, "ulbThick");
            appearance1.BackColor = System.Drawing.Color.Transparent;

            resources.ApplyResources(appearance1, "appearance1");
            resources.ApplyResources(appearance1.FontData, "appearance1.FontData");
            appearance1.ForceApplyResources = "FontData|";
            this.ulbThick.Appearance = appearance1;
            this.ulbThick.BackgroundImage = null;
            this.ulbThick.Font = null;
            this.ulbThick.Name = "ulbThick";
            // 
            // ucbBorder
            // 
            this.ucbBorder.AccessibleDescription = null;
            this.ucbBorder.AccessibleName = null;
            resources.ApplyResources(this.ucbBorder, "ucbBorder");
            this.ucbBorder.BackgroundImage = null;
            this.ucbBorder.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005;
            this.ucbBorder.Font = null;
            this.ucbBorder.Name = "ucbBorder";
            this.ucbBorder.ColorChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // ulbBorderC
            // 
            this.ulbBorderC.AccessibleDescription = null;
            this.ulbBorderC.AccessibleName = null;
            resources.ApplyResources(this.ulbBorderC, "ulbBorderC");
            appearance2.BackColor = System.Drawing.Color.Transparent;

            resources.ApplyResources(appearance2, "appearance2");
            resources.ApplyResources(appearance2.FontData, "appearance2.FontData");
            appearance2.ForceApplyResources = "FontData|";
            this.ulbBorderC.Appearance = appearance2;
            this.ulbBorderC.BackgroundImage = null;
            this.ulbBorderC.Font = null;
            this.ulbBorderC.Name = "ulbBorderC";
            // 
            // ucpSnippet
            // 
            this.ucpSnippet.AccessibleDescription = null;
            this.ucpSnippet.AccessibleName = null;
            resources.ApplyResources(this.ucpSnippet, "ucpSnippet");
            this.ucpSnippet.BackgroundImage = null;
            this.ucpSnippet.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005;
            this.ucpSnippet.Font = null;
            this.ucpSnippet.Name = "ucpSnippet";
            this.ucpSnippet.ColorChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // ulbSnippet
            // 
            this.ulbSnippet.AccessibleDescription = null;
            this.ulbSnippet.AccessibleName = null;
            resources.ApplyResources(this.ulbSnippet, "ulbSnippet");
            appearance5.BackColor = System.Drawing.Color.Transparent;

            resources.ApplyResources(appearance5, "appearance5");
            resources.ApplyResources(appearance5.FontData, "appearance5.FontData");
            appearance5.ForceApplyResources = "FontData|";
            this.ulbSnippet.Appearance = appearance5;
            this.ulbSnippet.BackgroundImage = null;
            this.ulbSnippet.Font = null;
            this.ulbSnippet.Name = "ulbSnippet";
            // 
            // ultraGroupBox2
            // 
            this.ultraGroupBox2.AccessibleDescription = null;
            this.ultraGroupBox2.AccessibleName = null;
            resources.ApplyResources(this.ultraGroupBox2, "ultraGroupBox2");
            this.ultraGroupBox2.BackgroundImage = null;
            this.ultraGroupBox2.Controls.Add(this.ulbErrClr);
            this.ultraGroupBox2.Controls.Add(this.ucpErrText);
            this.ultraGroupBox2.Font = null;
            this.ultraGroupBox2.Name = "ultraGroupBox2";
            this.ultraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP;
            // 
            // ulbErrClr
            // 
            this.ulbErrClr.AccessibleDescription = null;
            this.ulbErrClr.AccessibleName = null;
            resources.ApplyResources(this.ulbErrClr, "ulbErrClr");
            appearance6.BackColor = System.Drawing.Color.Transparent;

            resources.ApplyResources(appearance6, "appearance6");
            resources.ApplyResources(appearance6.FontData, "appearance6.FontData");
            appearance6.ForceApplyResources = "FontData|";
            this.ulbErrClr.Appearance = appearance6;
            this.ulbErrClr.BackgroundImage = null;
            this.ulbErrClr.Font = null;
            this.ulbErrClr.Name = "ulbErrClr";
            // 
            // ucpErrText
            // 
            this.ucpErrText.AccessibleDescription = null;
            this.ucpErrText.AccessibleName = null;
            resources.ApplyResources(this.ucpErrText, "ucpErrText");
            this.ucpErrText.BackgroundImage = null;
            this.ucpErrText.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005;
            this.ucpErrText.Font = null;
            this.ucpErrText.Name = "ucpErrText";
            this.ucpErrText.ColorChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // ultraGroupBox3
            // 
            this.ultraGroupBox3.AccessibleDescription = null;
            this.ultraGroupBox3.AccessibleName = null;
            resources.ApplyResources(this.ultraGroupBox3, "ultraGroupBox3");
            this.ultraGroupBox3.BackgroundImage = null;
            this.ultraGroupBox3.Controls.Add(this.ulbForcedClr);
            this.ultraGroupBox3.Controls.Add(this.ucpForcedField);
            this.ultraGroupBox3.Font = null;
            this.ultraGroupBox3.Name = "ultraGroupBox3";
            this.ultraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP;
            // 
            // ulbForcedClr
            // 
            this.ulbForcedClr.AccessibleDescription = null;
            this.ulbForcedClr.AccessibleName = null;
            resources.ApplyResources(this.ulbForcedClr, "ulbForcedClr");
            appearance3.BackColor = System.Drawing.Color.Transparent;

            resources.ApplyResources(appearance3, "appearance3");
            resources.ApplyResources(appearance3.FontData, "appearance3.FontData");
            appearance3.ForceApplyResources = "FontData|";
            this.ulbForcedClr.Appearance = appearance3;
            this.ulbForcedClr.BackgroundImage = null;
            this.ulbForcedClr.Font = null;
            this.ulbForcedClr.Name = "ulbForcedClr";
            // 
            // ucpForcedField
            // 
            this.ucpForcedField.AccessibleDescription = null;
            this.ucpForcedField.AccessibleName = null;
            resources.ApplyResources(this.ucpForcedField, "ucpForcedField");
            this.ucpForcedField.BackgroundImage = null;
            this.ucpForcedField.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005;
            this.ucpForcedField.Font = null;
            this.ucpForcedField.Name = "ucpForcedField";
            this.ucpForcedField.ColorChanged += new System.EventHandler(this.PropertyChanged);
            // 
            // ctlCorrectionUserSettings
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = null;
            this.Controls.Add(this.ultraGroupBox3);
            this.Controls.Add(this.ultraGroupBox2);
            this.Controls.Add(this.UltraGroupBox1);
            this.Font = null;
            this.MinimumSize = new System.Drawing.Size(300, 300);
            this.Name = "ctlCorrectionUserSettings";
            ((System.ComponentModel.ISupportInitialize)UltraGroupBox1).EndInit();
            UltraGroupBox1.ResumeLayout(false);
            UltraGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)uteTickness).EndInit();
            ((System.ComponentModel.ISupportInitialize)utbTickness).EndInit();
            ((System.ComponentModel.ISupportInitialize)ucbBorder).EndInit();
            ((System.ComponentModel.ISupportInitialize)ucpSnippet).EndInit();
            ((System.ComponentModel.ISupportInitialize)ultraGroupBox2).EndInit();
            ultraGroupBox2.ResumeLayout(false);
            ultraGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)ucpErrText).EndInit();
            ((System.ComponentModel.ISupportInitialize)ultraGroupBox3).EndInit();
            ultraGroupBox3.ResumeLayout(false);
            ultraGroupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)ucpForcedField).EndInit();
            this.ResumeLayout(false);
        }

        internal Infragistics.Win.Misc.UltraGroupBox UltraGroupBox1;
        internal Infragistics.Win.Misc.UltraGroupBox ultraGroupBox2;
        internal Infragistics.Win.Misc.UltraGroupBox ultraGroupBox3;
		private Infragistics.Win.UltraWinEditors.UltraColorPicker ucpSnippet;
		private Infragistics.Win.Misc.UltraLabel ulbSnippet;
		private Infragistics.Win.UltraWinEditors.UltraTrackBar utbTickness;
        private Infragistics.Win.Misc.UltraLabel ulbThick;
        private Infragistics.Win.UltraWinEditors.UltraColorPicker ucbBorder;
		private Infragistics.Win.Misc.UltraLabel ulbBorderC;
		private Infragistics.Win.UltraWinEditors.UltraColorPicker ucpErrText;
		private Infragistics.Win.UltraWinEditors.UltraColorPicker ucpForcedField;
		private Infragistics.Win.UltraWinEditors.UltraTextEditor uteTickness;
		private Infragistics.Win.Misc.UltraLabel ulbErrClr;
		private Infragistics.Win.Misc.UltraLabel ulbForcedClr;

        #endregion
    }
}
