namespace Galtarix.Mailroom.NewSamples.UI
{
    partial class dlgOnlineLearning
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
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgOnlineLearning));
            Infragistics.Win.Appearance Appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance Appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance Appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance Appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance Appearance10 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance Appearance2 = new Infragistics.Win.Appearance();
            this.btnHelp = new Infragistics.Win.Misc.UltraButton();
            this.btnOK = new Infragistics.Win.Misc.UltraButton();
            this.btnCancel = new Infragistics.Win.Misc.UltraButton();
            this.UltraGroupBox1 = new Infragistics.Win.Misc.UltraGroupBox();
            this.txtOLComment = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.UltraGroupBox2 = new Infragistics.Win.Misc.UltraGroupBox();
            this.chkOLExtraction = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.chkOLClassification = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.UltraGroupBox3 = new Infragistics.Win.Misc.UltraGroupBox();
            this.gridOLProblemComments = new Infragistics.Win.UltraWinGrid.UltraGrid();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox1)).BeginInit();
            this.UltraGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtOLComment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox2)).BeginInit();
            this.UltraGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkOLExtraction)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkOLClassification)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox3)).BeginInit();
            this.UltraGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridOLProblemComments)).BeginInit();
            this.SuspendLayout();
            // 
            // btnHelp
            // 
            resources.ApplyResources(this.btnHelp, "btnHelp");
            Appearance1.Image = ((object)(resources.GetObject("Appearance1.Image")));
            resources.ApplyResources(Appearance1, "Appearance1");
            Appearance1.ForceApplyResources = "";
            this.btnHelp.Appearance = Appearance1;
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Click += new System.EventHandler(this.btnHelp_Click);
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Name = "btnOK";
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Name = "btnCancel";
            // 
            // UltraGroupBox1
            // 
            resources.ApplyResources(this.UltraGroupBox1, "UltraGroupBox1");
            this.UltraGroupBox1.Controls.Add(this.txtOLComment);
            this.UltraGroupBox1.Name = "UltraGroupBox1";
            this.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // txtOLComment
            // 
            resources.ApplyResources(this.txtOLComment, "txtOLComment");
            this.txtOLComment.MaxLength = 256;
            this.txtOLComment.Name = "txtOLComment";
            this.txtOLComment.TextChanged += new System.EventHandler(this.txtOLComment_TextChanged);
            // 
            // UltraGroupBox2
            // 
            resources.ApplyResources(this.UltraGroupBox2, "UltraGroupBox2");
            this.UltraGroupBox2.Controls.Add(this.chkOLExtraction);
            this.UltraGroupBox2.Controls.Add(this.chkOLClassification);
            this.UltraGroupBox2.Name = "UltraGroupBox2";
            this.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // chkOLExtraction
            // 
            this.chkOLExtraction.BackColor = System.Drawing.Color.Transparent;
            this.chkOLExtraction.BackColorInternal = System.Drawing.Color.Transparent;
            resources.ApplyResources(this.chkOLExtraction, "chkOLExtraction");
            this.chkOLExtraction.Name = "chkOLExtraction";
            this.chkOLExtraction.CheckedChanged += new System.EventHandler(this.chkOLExtraction_CheckedChanged);
            // 
            // chkOLClassification
            // 
            this.chkOLClassification.BackColor = System.Drawing.Color.Transparent;
            this.chkOLClassification.BackColorInternal = System.Drawing.Color.Transparent;
            resources.ApplyResources(this.chkOLClassification, "chkOLClassification");
            this.chkOLClassification.Name = "chkOLClassification";
            this.chkOLClassification.CheckedChanged += new System.EventHandler(this.chkOLClassification_CheckedChanged);
            // 
            // UltraGroupBox3
            // 
            resources.ApplyResources(this.UltraGroupBox3, "UltraGroupBox3");
            this.UltraGroupBox3.Controls.Add(this.gridOLProblemComments);
            this.UltraGroupBox3.Name = "UltraGroupBox3";
            this.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // gridOLProblemComments
            // 
            this.gridOLProblemComments.Cursor = System.Windows.Forms.Cursors.Hand;
            Appearance11.BackColor = System.Drawing.Color.White;
            resources.ApplyResources(Appearance11, "Appearance11");
            resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData");
            Appearance11.ForceApplyResources = "|FontData";
            this.gridOLProblemComments.DisplayLayout.Appearance = Appearance11;
            this.gridOLProblemComments.DisplayLayout.MaxColScrollRegions = 1;
            this.gridOLProblemComments.DisplayLayout.MaxRowScrollRegions = 1;
            this.gridOLProblemComments.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None;
            this.gridOLProblemComments.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None;
            Appearance7.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(Appearance7, "Appearance7");
            resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData");
            Appearance7.ForceApplyResources = "|FontData";
            this.gridOLProblemComments.DisplayLayout.Override.CardAreaAppearance = Appearance7;
            this.gridOLProblemComments.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            Appearance8.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(89)))), ((int)(((byte)(135)))), ((int)(((byte)(214)))));
            Appearance8.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(7)))), ((int)(((byte)(59)))), ((int)(((byte)(150)))));
            Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData");
            Appearance8.ForeColor = System.Drawing.Color.White;
            Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque;
            resources.ApplyResources(Appearance8, "Appearance8");
            Appearance8.ForceApplyResources = "|FontData";
            this.gridOLProblemComments.DisplayLayout.Override.HeaderAppearance = Appearance8;
            this.gridOLProblemComments.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            Appearance10.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(89)))), ((int)(((byte)(135)))), ((int)(((byte)(214)))));
            Appearance10.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(7)))), ((int)(((byte)(59)))), ((int)(((byte)(150)))));
            Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            resources.ApplyResources(Appearance10, "Appearance10");
            resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData");
            Appearance10.ForceApplyResources = "|FontData";
            this.gridOLProblemComments.DisplayLayout.Override.RowSelectorAppearance = Appearance10;
            this.gridOLProblemComments.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            Appearance2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(89)))), ((int)(((byte)(135)))), ((int)(((byte)(214)))));
            Appearance2.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(7)))), ((int)(((byte)(59)))), ((int)(((byte)(150)))));
            Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData");
            resources.ApplyResources(Appearance2, "Appearance2");
            Appearance2.ForceApplyResources = "FontData|";
            this.gridOLProblemComments.DisplayLayout.Override.SelectedRowAppearance = Appearance2;
            this.gridOLProblemComments.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None;
            this.gridOLProblemComments.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.gridOLProblemComments.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
            resources.ApplyResources(this.gridOLProblemComments, "gridOLProblemComments");
            this.gridOLProblemComments.Name = "gridOLProblemComments";
            this.gridOLProblemComments.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.gridOLProblemComments_InitializeLayout);
            this.gridOLProblemComments.InitializeRow += new Infragistics.Win.UltraWinGrid.InitializeRowEventHandler(this.gridOLProblemComments_InitializeRow);
            this.gridOLProblemComments.AfterSelectChange += new Infragistics.Win.UltraWinGrid.AfterSelectChangeEventHandler(this.gridOLProblemComments_AfterSelectChange);
            // 
            // dlgOnlineLearning
            // 
            this.AcceptButton = this.btnOK;
            resources.ApplyResources(this, "$this");
            this.CancelButton = this.btnCancel;
            this.Controls.Add(this.UltraGroupBox3);
            this.Controls.Add(this.UltraGroupBox2);
            this.Controls.Add(this.UltraGroupBox1);
            this.Controls.Add(this.btnHelp);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "dlgOnlineLearning";
            this.ShowInTaskbar = false;
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox1)).EndInit();
            this.UltraGroupBox1.ResumeLayout(false);
            this.UltraGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtOLComment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox2)).EndInit();
            this.UltraGroupBox2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.chkOLExtraction)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkOLClassification)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraGroupBox3)).EndInit();
            this.UltraGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridOLProblemComments)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal Infragistics.Win.Misc.UltraButton btnOK;
        internal Infragistics.Win.Misc.UltraButton btnCancel;
        internal Infragistics.Win.Misc.UltraGroupBox UltraGroupBox1;
        internal Infragistics.Win.Misc.UltraGroupBox UltraGroupBox2;
        private Infragistics.Win.UltraWinEditors.UltraCheckEditor withEventsField_chkOLExtraction;
        internal Infragistics.Win.Misc.UltraButton btnHelp;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtOLComment;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkOLExtraction;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor chkOLClassification;
        internal Infragistics.Win.Misc.UltraGroupBox UltraGroupBox3;
        internal Infragistics.Win.UltraWinGrid.UltraGrid gridOLProblemComments;
    }
}
