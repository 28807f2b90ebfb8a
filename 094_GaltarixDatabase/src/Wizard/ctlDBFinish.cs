/*
 * Shows, in two read-only text boxes, the connection string and table name handed to InitMe, with
 * a note chosen by data source type below them. The page keeps no state beyond its controls, so it
 * shows whatever the last InitMe call set.
 */
namespace Galtarix.Database.Wizard
{
    using System.ComponentModel;
    using System.Resources;
    using System.Windows.Forms;

    /// <summary>
    /// Last wizard page: shows the chosen connection (its password masked by the wizard), the table
    /// and the note on what the chosen kind of data source can connect to.
    /// </summary>
    public class ctlDBFinish : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3218;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        private System.Windows.Forms.Label lbConnection;
        private System.Windows.Forms.TextBox txtConnection;
        private System.Windows.Forms.Label lbTable;
        private System.Windows.Forms.TextBox txtTable;
        private System.Windows.Forms.Label labelNote;

        /// <summary>
        /// The notes db_0, db_1 and db_2 of dlgDBWizard_lng, one for each data source type.
        /// </summary>
        private ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Wizard.dlgDBWizard_lng", typeof(dlgDBWizard).Module.Assembly);

        public ctlDBFinish()
        {
            InitializeComponent();
        }

        /// <summary>
        /// dataSourceType is the type's number as text, which picks the note "db_" + number.
        /// </summary>
        public void InitMe(string dataSourceType, string connectionString, string tableName)
        {
            txtConnection.Text = connectionString;
            txtTable.Text = tableName;
            // Example: a type of "2" reads the key db_2. A type with no matching key gets null
            // from GetString.
            labelNote.Text = m_oResMgr.GetString("db_" + dataSourceType);
        }

        /// <summary>
        /// A fixed number for each page. The four pages here use 3213, 3217, 3218 and 3219.
        /// </summary>
        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Texts, positions and sizes come from this control's resources through ApplyResources.
        /// Both text boxes are set read-only, so the page only displays values.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ctlDBFinish));
            this.panelHeader = new Panel();
            this.labelHeaderText = new Label();
            this.pictureHeaderImage = new PictureBox();
            this.lbConnection = new Label();
            this.txtConnection = new TextBox();
            this.lbTable = new Label();
            this.txtTable = new TextBox();
            this.labelNote = new Label();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
            this.SuspendLayout();
            // 
            // panelHeader
            // 
            this.panelHeader.BackColor = System.Drawing.Color.White;
            this.panelHeader.Controls.Add(this.labelHeaderText);
            this.panelHeader.Controls.Add(this.pictureHeaderImage);
            resources.ApplyResources(this.panelHeader, "panelHeader");
            this.panelHeader.Name = "panelHeader";
            // 
            // labelHeaderText
            // 
            resources.ApplyResources(this.labelHeaderText, "labelHeaderText");
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(96)))), ((int)(((byte)(128)))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.Image = global::Galtarix.Database.Properties.Resources.galtarixCircle;
            resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
            this.pictureHeaderImage.Name = "pictureHeaderImage";
            this.pictureHeaderImage.TabStop = false;
            // 
            // lbConnection
            // 
            resources.ApplyResources(this.lbConnection, "lbConnection");
            this.lbConnection.Name = "lbConnection";
            // 
            // txtConnection
            // 
            resources.ApplyResources(this.txtConnection, "txtConnection");
            this.txtConnection.Name = "txtConnection";
            this.txtConnection.ReadOnly = true;
            // 
            // lbTable
            // 
            resources.ApplyResources(this.lbTable, "lbTable");
            this.lbTable.Name = "lbTable";
            // 
            // txtTable
            // 
            resources.ApplyResources(this.txtTable, "txtTable");
            this.txtTable.Name = "txtTable";
            this.txtTable.ReadOnly = true;
            // 
            // labelNote
            // 
            resources.ApplyResources(this.labelNote, "labelNote");
            this.labelNote.Name = "labelNote";
            // 
            // ctlDBFinish
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.labelNote);
            this.Controls.Add(this.txtTable);
            this.Controls.Add(this.lbTable);
            this.Controls.Add(this.txtConnection);
            this.Controls.Add(this.lbConnection);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBFinish";
            this.panelHeader.ResumeLayout(false);
            this.panelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
