namespace Galtarix.Reporting.Configuration.Server
{
    partial class MainForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            DevExpress.Utils.SuperToolTip superToolTip1 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem1 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem1 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip2 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem2 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem2 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip3 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem3 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem3 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip4 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem4 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem4 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip5 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem5 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem5 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip6 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem6 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem6 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip7 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem7 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem7 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip8 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem8 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem8 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip9 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem9 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem9 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip10 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem10 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem10 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip11 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem11 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem11 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip12 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem12 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem12 = new DevExpress.Utils.ToolTipItem();
            DevExpress.XtraBars.Ribbon.GalleryItemGroup galleryItemGroup1 = new DevExpress.XtraBars.Ribbon.GalleryItemGroup();
            DevExpress.XtraBars.Ribbon.GalleryItemGroup galleryItemGroup2 = new DevExpress.XtraBars.Ribbon.GalleryItemGroup();
            DevExpress.Utils.SuperToolTip superToolTip13 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem13 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem13 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip14 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem14 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem14 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip15 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem15 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem15 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip16 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem16 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem16 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip17 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem17 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem17 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip18 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem18 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem18 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip19 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem19 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem19 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip20 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem20 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem20 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip21 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem21 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem21 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip22 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem22 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem22 = new DevExpress.Utils.ToolTipItem();
            DevExpress.Utils.SuperToolTip superToolTip23 = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.ToolTipTitleItem toolTipTitleItem23 = new DevExpress.Utils.ToolTipTitleItem();
            DevExpress.Utils.ToolTipItem toolTipItem23 = new DevExpress.Utils.ToolTipItem();
            this.splitContainerControl1 = new DevExpress.XtraEditors.SplitContainerControl();
            this.treeList1 = new DevExpress.XtraTreeList.TreeList();
            this.treeListColumn1 = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.repositoryItemTextEdit = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.imageCollectionLarge = new DevExpress.Utils.ImageCollection(this.components);
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.imageCollectionSmall = new DevExpress.Utils.ImageCollection(this.components);
            this.icRibbonLarge = new DevExpress.Utils.ImageCollection(this.components);
            this.ribbonControl1 = new DevExpress.XtraBars.Ribbon.RibbonControl();
            this.applicationMenu1 = new DevExpress.XtraBars.Ribbon.ApplicationMenu(this.components);
            this.btnOpenConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.popRecent = new DevExpress.XtraBars.PopupMenu(this.components);
            this.btnSaveAll = new DevExpress.XtraBars.BarButtonItem();
            this.btnCloseAll = new DevExpress.XtraBars.BarButtonItem();
            this.btnExitApp = new DevExpress.XtraBars.BarButtonItem();
            this.icRibbonSmall = new DevExpress.Utils.ImageCollection(this.components);
            this.btnAbout = new DevExpress.XtraBars.BarButtonItem();
            this.btnHelp = new DevExpress.XtraBars.BarButtonItem();
            this.btnCloseConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.btnSaveConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.btnReloadConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.btnNewConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.btnDeleteConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.btnRename = new DevExpress.XtraBars.BarButtonItem();
            this.rgbiSkins = new DevExpress.XtraBars.RibbonGalleryBarItem();
            this.btnRefreshWorkstations = new DevExpress.XtraBars.BarButtonItem();
            this.btnTestETL = new DevExpress.XtraBars.BarButtonItem();
            this.btnLoadSQLServers = new DevExpress.XtraBars.BarButtonItem();
            this.barStatus1 = new DevExpress.XtraBars.BarStaticItem();
            this.barStatus = new DevExpress.XtraBars.BarStaticItem();
            this.btnOptions = new DevExpress.XtraBars.BarButtonItem();
            this.btnGetListOfDatabases = new DevExpress.XtraBars.BarButtonItem();
            this.btnTestConnection = new DevExpress.XtraBars.BarButtonItem();
            this.btnCopyCredentials = new DevExpress.XtraBars.BarButtonItem();
            this.btnConnectWSAServer = new DevExpress.XtraBars.BarButtonItem();
            this.btnSaveWSAServer = new DevExpress.XtraBars.BarButtonItem();
            this.btnAdvanced = new DevExpress.XtraBars.BarCheckItem();
            this.btnCopyConfiguration = new DevExpress.XtraBars.BarButtonItem();
            this.rpcTools = new DevExpress.XtraBars.Ribbon.RibbonPageCategory();
            this.ribbonDatabase = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.rpgDatabases = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonETL = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.rpgEtlSettings = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonWorkstations = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.rpgWorkstations = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonWSAServer = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.rpgConfiguration = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonHome = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.rpgEditing = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonSkins = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageGroup1 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonStatusBar1 = new DevExpress.XtraBars.Ribbon.RibbonStatusBar();
            this.galleryControlGallery1 = new DevExpress.XtraBars.Ribbon.Gallery.GalleryControlGallery();
            this.panelControl1 = new DevExpress.XtraEditors.PanelControl();
            this.pmConfiguration = new DevExpress.XtraBars.PopupMenu(this.components);
            this.pmConfigurations = new DevExpress.XtraBars.PopupMenu(this.components);
            this.defaultLookAndFeel = new DevExpress.LookAndFeel.DefaultLookAndFeel(this.components);
            this.pmRefreshWorkstations = new DevExpress.XtraBars.PopupMenu(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerControl1)).BeginInit();
            this.splitContainerControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.treeList1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollectionLarge)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollectionSmall)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.icRibbonLarge)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ribbonControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.applicationMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popRecent)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.icRibbonSmall)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
            this.panelControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pmConfiguration)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pmConfigurations)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pmRefreshWorkstations)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainerControl1
            // 
            resources.ApplyResources(this.splitContainerControl1, "splitContainerControl1");
            this.splitContainerControl1.Name = "splitContainerControl1";
            this.splitContainerControl1.Panel1.Controls.Add(this.treeList1);
            resources.ApplyResources(this.splitContainerControl1.Panel1, "splitContainerControl1.Panel1");
            this.splitContainerControl1.Panel2.Controls.Add(this.groupControl1);
            resources.ApplyResources(this.splitContainerControl1.Panel2, "splitContainerControl1.Panel2");
            this.splitContainerControl1.SplitterPosition = 275;
            // 
            // treeList1
            // 
            this.treeList1.Appearance.FocusedCell.Font = ((System.Drawing.Font)(resources.GetObject("treeList1.Appearance.FocusedCell.Font")));
            this.treeList1.Appearance.FocusedCell.Options.UseFont = true;
            this.treeList1.Appearance.FocusedRow.Font = ((System.Drawing.Font)(resources.GetObject("treeList1.Appearance.FocusedRow.Font")));
            this.treeList1.Appearance.FocusedRow.Options.UseFont = true;
            this.treeList1.Columns.AddRange(new DevExpress.XtraTreeList.Columns.TreeListColumn[] {
            this.treeListColumn1});
            resources.ApplyResources(this.treeList1, "treeList1");
            this.treeList1.Name = "treeList1";
            this.treeList1.OptionsView.ShowHorzLines = false;
            this.treeList1.OptionsView.ShowIndicator = false;
            this.treeList1.OptionsView.ShowVertLines = false;
            this.treeList1.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit});
            this.treeList1.StateImageList = this.imageCollectionLarge;
            this.treeList1.TabStop = false;
            this.treeList1.NodeCellStyle += new DevExpress.XtraTreeList.GetCustomNodeCellStyleEventHandler(this.treeList1_NodeCellStyle);
            this.treeList1.CompareNodeValues += new DevExpress.XtraTreeList.CompareNodeValuesEventHandler(this.treeList1_CompareNodeValues);
            this.treeList1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.treeList1_MouseDown);
            this.treeList1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.treeList1_KeyDown);
            this.treeList1.AfterFocusNode += new DevExpress.XtraTreeList.NodeEventHandler(this.treeList1_AfterFocusNode);
            this.treeList1.AfterCollapse += new DevExpress.XtraTreeList.NodeEventHandler(this.treeList1_AfterFocusNode);
            this.treeList1.VirtualTreeGetChildNodes += new DevExpress.XtraTreeList.VirtualTreeGetChildNodesEventHandler(this.treeList1_VirtualTreeGetChildNodes);
            this.treeList1.HiddenEditor += new System.EventHandler(this.treeList1_HiddenEditor);
            this.treeList1.VirtualTreeGetCellValue += new DevExpress.XtraTreeList.VirtualTreeGetCellValueEventHandler(this.treeList1_VirtualTreeGetCellValue);
            this.treeList1.ShowingEditor += new System.ComponentModel.CancelEventHandler(this.treeList1_ShowingEditor);
            this.treeList1.VirtualTreeSetCellValue += new DevExpress.XtraTreeList.VirtualTreeSetCellValueEventHandler(this.treeList1_VirtualTreeSetCellValue);
            // 
            // treeListColumn1
            // 
            resources.ApplyResources(this.treeListColumn1, "treeListColumn1");
            this.treeListColumn1.ColumnEdit = this.repositoryItemTextEdit;
            this.treeListColumn1.FieldName = "Galtarix Reporting";
            this.treeListColumn1.Name = "treeListColumn1";
            // 
            // repositoryItemTextEdit
            // 
            resources.ApplyResources(this.repositoryItemTextEdit, "repositoryItemTextEdit");
            this.repositoryItemTextEdit.Name = "repositoryItemTextEdit";
            this.repositoryItemTextEdit.ValidateOnEnterKey = true;
            this.repositoryItemTextEdit.MouseUp += new System.Windows.Forms.MouseEventHandler(this.repositoryItemTextEdit_MouseUp);
            this.repositoryItemTextEdit.Enter += new System.EventHandler(this.repositoryItemTextEdit_Enter);
            this.repositoryItemTextEdit.EditValueChanged += new System.EventHandler(this.repositoryItemTextEdit_EditValueChanged);
            this.repositoryItemTextEdit.Validating += new System.ComponentModel.CancelEventHandler(this.repositoryItemTextEdit_Validating);
            this.repositoryItemTextEdit.Leave += new System.EventHandler(this.repositoryItemTextEdit_Leave);
            this.repositoryItemTextEdit.KeyDown += new System.Windows.Forms.KeyEventHandler(this.repositoryItemTextEdit_KeyDown);
            this.repositoryItemTextEdit.DoubleClick += new System.EventHandler(this.repositoryItemTextEdit_DoubleClick);
            // 
            // imageCollectionLarge
            // 
            resources.ApplyResources(this.imageCollectionLarge, "imageCollectionLarge");
            this.imageCollectionLarge.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("imageCollectionLarge.ImageStream")));
            this.imageCollectionLarge.Images.SetKeyName(0, "client_32x32.png");
            this.imageCollectionLarge.Images.SetKeyName(1, "client_32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(2, "client_32x32red.png");
            this.imageCollectionLarge.Images.SetKeyName(3, "client_32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(4, "configurations_32x32.png");
            this.imageCollectionLarge.Images.SetKeyName(5, "configurations_32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(6, "configurations_32x32red.png");
            this.imageCollectionLarge.Images.SetKeyName(7, "configurations_32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(8, "database32x32.png");
            this.imageCollectionLarge.Images.SetKeyName(9, "database32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(10, "database32x32red.png");
            this.imageCollectionLarge.Images.SetKeyName(11, "database32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(12, "site_32x32.png");
            this.imageCollectionLarge.Images.SetKeyName(13, "site_32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(14, "site_32x32red2.png");
            this.imageCollectionLarge.Images.SetKeyName(15, "site_32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(16, "Computer32.png");
            this.imageCollectionLarge.Images.SetKeyName(17, "workstation32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(18, "workstation32x32red.png");
            this.imageCollectionLarge.Images.SetKeyName(19, "workstation32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(20, "Transfer32.png");
            this.imageCollectionLarge.Images.SetKeyName(21, "transfer_32x32green.png");
            this.imageCollectionLarge.Images.SetKeyName(22, "transfer_32x32red.png");
            this.imageCollectionLarge.Images.SetKeyName(23, "transfer_32x32yellow.png");
            this.imageCollectionLarge.Images.SetKeyName(24, "screw_tool_32x32.png");
            this.imageCollectionLarge.Images.SetKeyName(25, "wsaconfig_32x32.png");
            // 
            // groupControl1
            // 
            resources.ApplyResources(this.groupControl1, "groupControl1");
            this.groupControl1.Name = "groupControl1";
            // 
            // imageCollectionSmall
            // 
            this.imageCollectionSmall.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("imageCollectionSmall.ImageStream")));
            this.imageCollectionSmall.Images.SetKeyName(0, "client_16x16.png");
            this.imageCollectionSmall.Images.SetKeyName(1, "client_16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(2, "client_16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(3, "client_16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(4, "configurations_16x16.png");
            this.imageCollectionSmall.Images.SetKeyName(5, "configurations_16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(6, "configurations_16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(7, "configurations_16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(8, "database16x16.png");
            this.imageCollectionSmall.Images.SetKeyName(9, "database16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(10, "database16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(11, "database16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(12, "site_16x16.png");
            this.imageCollectionSmall.Images.SetKeyName(13, "site_16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(14, "site_16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(15, "site_16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(16, "Computer16.png");
            this.imageCollectionSmall.Images.SetKeyName(17, "workstation16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(18, "workstation16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(19, "workstation16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(20, "Transfer16.png");
            this.imageCollectionSmall.Images.SetKeyName(21, "transfer_16x16green.png");
            this.imageCollectionSmall.Images.SetKeyName(22, "transfer_16x16red.png");
            this.imageCollectionSmall.Images.SetKeyName(23, "transfer_16x16yellow.png");
            this.imageCollectionSmall.Images.SetKeyName(24, "screw_tool_16x16.png");
            this.imageCollectionSmall.Images.SetKeyName(25, "wsaconfig_16x16.png");
            // 
            // icRibbonLarge
            // 
            resources.ApplyResources(this.icRibbonLarge, "icRibbonLarge");
            this.icRibbonLarge.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("icRibbonLarge.ImageStream")));
            this.icRibbonLarge.Images.SetKeyName(0, "refresh32x32.png");
            this.icRibbonLarge.Images.SetKeyName(1, "save32x32.png");
            this.icRibbonLarge.Images.SetKeyName(2, "about_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(3, "close_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(4, "delete_object_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(5, "exit_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(6, "help32x32.png");
            this.icRibbonLarge.Images.SetKeyName(7, "loadsql32x32.png");
            this.icRibbonLarge.Images.SetKeyName(8, "new_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(9, "open_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(10, "rename_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(11, "reset_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(12, "setup_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(13, "test_32x32.png");
            this.icRibbonLarge.Images.SetKeyName(14, "Advanced32x32.png");
            this.icRibbonLarge.Images.SetKeyName(15, "connect32x32.png");
            this.icRibbonLarge.Images.SetKeyName(16, "connecttest32x32.png");
            this.icRibbonLarge.Images.SetKeyName(17, "databaselist32x32.png");
            this.icRibbonLarge.Images.SetKeyName(18, "copycreds32x32.png");
            // 
            // ribbonControl1
            // 
            this.ribbonControl1.ApplicationButtonDropDownControl = this.applicationMenu1;
            this.ribbonControl1.ApplicationButtonKeyTip = "F";
            resources.ApplyResources(this.ribbonControl1, "ribbonControl1");
            this.ribbonControl1.ExpandCollapseItem.Id = 0;
            this.ribbonControl1.ExpandCollapseItem.Name = "";
            this.ribbonControl1.Images = this.icRibbonSmall;
            this.ribbonControl1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.ribbonControl1.ExpandCollapseItem,
            this.btnAbout,
            this.btnHelp,
            this.btnOpenConfiguration,
            this.btnCloseConfiguration,
            this.btnSaveConfiguration,
            this.btnReloadConfiguration,
            this.btnSaveAll,
            this.btnNewConfiguration,
            this.btnDeleteConfiguration,
            this.btnRename,
            this.btnCloseAll,
            this.rgbiSkins,
            this.btnRefreshWorkstations,
            this.btnTestETL,
            this.btnLoadSQLServers,
            this.btnExitApp,
            this.barStatus1,
            this.barStatus,
            this.btnOptions,
            this.btnGetListOfDatabases,
            this.btnTestConnection,
            this.btnCopyCredentials,
            this.btnConnectWSAServer,
            this.btnSaveWSAServer,
            this.btnAdvanced,
            this.btnCopyConfiguration});
            this.ribbonControl1.LargeImages = this.icRibbonLarge;
            this.ribbonControl1.MaxItemId = 32;
            this.ribbonControl1.Name = "ribbonControl1";
            this.ribbonControl1.PageCategories.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageCategory[] {
            this.rpcTools});
            this.ribbonControl1.PageHeaderItemLinks.Add(this.btnHelp);
            this.ribbonControl1.PageHeaderItemLinks.Add(this.btnAbout);
            this.ribbonControl1.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonHome,
            this.ribbonSkins});
            this.ribbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2010;
            this.ribbonControl1.SelectedPage = this.ribbonDatabase;
            this.ribbonControl1.StatusBar = this.ribbonStatusBar1;
            this.ribbonControl1.Toolbar.ItemLinks.Add(this.btnOpenConfiguration);
            this.ribbonControl1.Toolbar.ItemLinks.Add(this.btnSaveConfiguration);
            // 
            // applicationMenu1
            // 
            this.applicationMenu1.ItemLinks.Add(this.btnOpenConfiguration);
            this.applicationMenu1.ItemLinks.Add(this.btnSaveAll);
            this.applicationMenu1.ItemLinks.Add(this.btnCloseAll);
            this.applicationMenu1.ItemLinks.Add(this.btnExitApp, true, "X");
            this.applicationMenu1.Name = "applicationMenu1";
            this.applicationMenu1.Ribbon = this.ribbonControl1;
            // 
            // btnOpenConfiguration
            // 
            this.btnOpenConfiguration.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown;
            resources.ApplyResources(this.btnOpenConfiguration, "btnOpenConfiguration");
            this.btnOpenConfiguration.DropDownControl = this.popRecent;
            this.btnOpenConfiguration.Id = 3;
            this.btnOpenConfiguration.ImageIndex = 9;
            this.btnOpenConfiguration.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O));
            this.btnOpenConfiguration.LargeImageIndex = 9;
            this.btnOpenConfiguration.Name = "btnOpenConfiguration";
            resources.ApplyResources(toolTipTitleItem1, "toolTipTitleItem1");
            toolTipItem1.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.open_32x32;
            toolTipItem1.Appearance.Options.UseImage = true;
            toolTipItem1.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.open_32x32;
            toolTipItem1.LeftIndent = 6;
            resources.ApplyResources(toolTipItem1, "toolTipItem1");
            superToolTip1.Items.Add(toolTipTitleItem1);
            superToolTip1.Items.Add(toolTipItem1);
            this.btnOpenConfiguration.SuperTip = superToolTip1;
            this.btnOpenConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnOpenConfiguration_ItemClick);
            // 
            // popRecent
            // 
            this.popRecent.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesText;
            this.popRecent.Name = "popRecent";
            this.popRecent.Ribbon = this.ribbonControl1;
            // 
            // btnSaveAll
            // 
            resources.ApplyResources(this.btnSaveAll, "btnSaveAll");
            this.btnSaveAll.Id = 8;
            this.btnSaveAll.ImageIndex = 1;
            this.btnSaveAll.LargeImageIndex = 1;
            this.btnSaveAll.Name = "btnSaveAll";
            resources.ApplyResources(toolTipTitleItem2, "toolTipTitleItem2");
            toolTipItem2.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem2.Appearance.Options.UseImage = true;
            toolTipItem2.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem2.LeftIndent = 6;
            resources.ApplyResources(toolTipItem2, "toolTipItem2");
            superToolTip2.Items.Add(toolTipTitleItem2);
            superToolTip2.Items.Add(toolTipItem2);
            this.btnSaveAll.SuperTip = superToolTip2;
            this.btnSaveAll.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnSaveAll_ItemClick);
            // 
            // btnCloseAll
            // 
            resources.ApplyResources(this.btnCloseAll, "btnCloseAll");
            this.btnCloseAll.Id = 13;
            this.btnCloseAll.ImageIndex = 3;
            this.btnCloseAll.LargeImageIndex = 3;
            this.btnCloseAll.Name = "btnCloseAll";
            resources.ApplyResources(toolTipTitleItem3, "toolTipTitleItem3");
            toolTipItem3.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.close_32x32;
            toolTipItem3.Appearance.Options.UseImage = true;
            toolTipItem3.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.close_32x32;
            toolTipItem3.LeftIndent = 6;
            resources.ApplyResources(toolTipItem3, "toolTipItem3");
            superToolTip3.Items.Add(toolTipTitleItem3);
            superToolTip3.Items.Add(toolTipItem3);
            this.btnCloseAll.SuperTip = superToolTip3;
            this.btnCloseAll.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnCloseAll_ItemClick);
            // 
            // btnExitApp
            // 
            resources.ApplyResources(this.btnExitApp, "btnExitApp");
            this.btnExitApp.Id = 19;
            this.btnExitApp.ImageIndex = 5;
            this.btnExitApp.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4));
            this.btnExitApp.LargeImageIndex = 5;
            this.btnExitApp.Name = "btnExitApp";
            resources.ApplyResources(toolTipTitleItem4, "toolTipTitleItem4");
            toolTipItem4.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.exit_32x32;
            toolTipItem4.Appearance.Options.UseImage = true;
            toolTipItem4.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.exit_32x32;
            toolTipItem4.LeftIndent = 6;
            resources.ApplyResources(toolTipItem4, "toolTipItem4");
            superToolTip4.Items.Add(toolTipTitleItem4);
            superToolTip4.Items.Add(toolTipItem4);
            this.btnExitApp.SuperTip = superToolTip4;
            this.btnExitApp.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnExitApp_ItemClick);
            // 
            // icRibbonSmall
            // 
            this.icRibbonSmall.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("icRibbonSmall.ImageStream")));
            this.icRibbonSmall.Images.SetKeyName(0, "refresh16x16.png");
            this.icRibbonSmall.Images.SetKeyName(1, "save16x16.png");
            this.icRibbonSmall.Images.SetKeyName(2, "about_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(3, "close_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(4, "delete_object_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(5, "exit_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(6, "help16x16.png");
            this.icRibbonSmall.Images.SetKeyName(7, "loadsql16x16.png");
            this.icRibbonSmall.Images.SetKeyName(8, "new_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(9, "open_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(10, "rename_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(11, "reset_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(12, "setup_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(13, "test_16x16.png");
            this.icRibbonSmall.Images.SetKeyName(14, "Advanced16x16.png");
            this.icRibbonSmall.Images.SetKeyName(15, "connect16x16.png");
            this.icRibbonSmall.Images.SetKeyName(16, "connecttest16x16.png");
            this.icRibbonSmall.Images.SetKeyName(17, "databaselist16x16.png");
            this.icRibbonSmall.Images.SetKeyName(18, "copycreds16x16.png");
            // 
            // btnAbout
            // 
            resources.ApplyResources(this.btnAbout, "btnAbout");
            this.btnAbout.Id = 1;
            this.btnAbout.ImageIndex = 2;
            this.btnAbout.LargeImageIndex = 2;
            this.btnAbout.Name = "btnAbout";
            resources.ApplyResources(toolTipTitleItem5, "toolTipTitleItem5");
            toolTipItem5.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.about_32x32;
            toolTipItem5.Appearance.Options.UseImage = true;
            toolTipItem5.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.about_32x32;
            toolTipItem5.LeftIndent = 6;
            resources.ApplyResources(toolTipItem5, "toolTipItem5");
            superToolTip5.Items.Add(toolTipTitleItem5);
            superToolTip5.Items.Add(toolTipItem5);
            this.btnAbout.SuperTip = superToolTip5;
            this.btnAbout.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnAbout_ItemClick);
            // 
            // btnHelp
            // 
            resources.ApplyResources(this.btnHelp, "btnHelp");
            this.btnHelp.Id = 2;
            this.btnHelp.ImageIndex = 6;
            this.btnHelp.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1);
            this.btnHelp.LargeImageIndex = 6;
            this.btnHelp.Name = "btnHelp";
            resources.ApplyResources(toolTipTitleItem6, "toolTipTitleItem6");
            toolTipItem6.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.help32x32;
            toolTipItem6.Appearance.Options.UseImage = true;
            toolTipItem6.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.help32x32;
            toolTipItem6.LeftIndent = 6;
            resources.ApplyResources(toolTipItem6, "toolTipItem6");
            superToolTip6.Items.Add(toolTipTitleItem6);
            superToolTip6.Items.Add(toolTipItem6);
            this.btnHelp.SuperTip = superToolTip6;
            this.btnHelp.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnHelp_ItemClick);
            // 
            // btnCloseConfiguration
            // 
            resources.ApplyResources(this.btnCloseConfiguration, "btnCloseConfiguration");
            this.btnCloseConfiguration.Id = 4;
            this.btnCloseConfiguration.ImageIndex = 3;
            this.btnCloseConfiguration.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F4));
            this.btnCloseConfiguration.LargeImageIndex = 3;
            this.btnCloseConfiguration.Name = "btnCloseConfiguration";
            resources.ApplyResources(toolTipTitleItem7, "toolTipTitleItem7");
            toolTipItem7.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.close_32x32;
            toolTipItem7.Appearance.Options.UseImage = true;
            toolTipItem7.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.close_32x32;
            toolTipItem7.LeftIndent = 6;
            resources.ApplyResources(toolTipItem7, "toolTipItem7");
            superToolTip7.Items.Add(toolTipTitleItem7);
            superToolTip7.Items.Add(toolTipItem7);
            this.btnCloseConfiguration.SuperTip = superToolTip7;
            this.btnCloseConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnCloseConfiguration_ItemClick);
            // 
            // btnSaveConfiguration
            // 
            resources.ApplyResources(this.btnSaveConfiguration, "btnSaveConfiguration");
            this.btnSaveConfiguration.Id = 5;
            this.btnSaveConfiguration.ImageIndex = 1;
            this.btnSaveConfiguration.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S));
            this.btnSaveConfiguration.LargeImageIndex = 1;
            this.btnSaveConfiguration.Name = "btnSaveConfiguration";
            resources.ApplyResources(toolTipTitleItem8, "toolTipTitleItem8");
            toolTipItem8.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem8.Appearance.Options.UseImage = true;
            toolTipItem8.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem8.LeftIndent = 6;
            resources.ApplyResources(toolTipItem8, "toolTipItem8");
            superToolTip8.Items.Add(toolTipTitleItem8);
            superToolTip8.Items.Add(toolTipItem8);
            this.btnSaveConfiguration.SuperTip = superToolTip8;
            this.btnSaveConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnSaveConfiguration_ItemClick);
            // 
            // btnReloadConfiguration
            // 
            resources.ApplyResources(this.btnReloadConfiguration, "btnReloadConfiguration");
            this.btnReloadConfiguration.Id = 6;
            this.btnReloadConfiguration.ImageIndex = 11;
            this.btnReloadConfiguration.LargeImageIndex = 11;
            this.btnReloadConfiguration.Name = "btnReloadConfiguration";
            resources.ApplyResources(toolTipTitleItem9, "toolTipTitleItem9");
            toolTipItem9.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.reset_32x32;
            toolTipItem9.Appearance.Options.UseImage = true;
            toolTipItem9.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.reset_32x32;
            toolTipItem9.LeftIndent = 6;
            resources.ApplyResources(toolTipItem9, "toolTipItem9");
            superToolTip9.Items.Add(toolTipTitleItem9);
            superToolTip9.Items.Add(toolTipItem9);
            this.btnReloadConfiguration.SuperTip = superToolTip9;
            this.btnReloadConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnReloadConfiguration_ItemClick);
            // 
            // btnNewConfiguration
            // 
            resources.ApplyResources(this.btnNewConfiguration, "btnNewConfiguration");
            this.btnNewConfiguration.Id = 10;
            this.btnNewConfiguration.ImageIndex = 8;
            this.btnNewConfiguration.ItemShortcut = new DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N));
            this.btnNewConfiguration.LargeImageIndex = 8;
            this.btnNewConfiguration.Name = "btnNewConfiguration";
            resources.ApplyResources(toolTipTitleItem10, "toolTipTitleItem10");
            toolTipItem10.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.new_32x32;
            toolTipItem10.Appearance.Options.UseImage = true;
            toolTipItem10.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.new_32x32;
            toolTipItem10.LeftIndent = 6;
            resources.ApplyResources(toolTipItem10, "toolTipItem10");
            superToolTip10.Items.Add(toolTipTitleItem10);
            superToolTip10.Items.Add(toolTipItem10);
            this.btnNewConfiguration.SuperTip = superToolTip10;
            this.btnNewConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnNewConfiguration_ItemClick);
            // 
            // btnDeleteConfiguration
            // 
            resources.ApplyResources(this.btnDeleteConfiguration, "btnDeleteConfiguration");
            this.btnDeleteConfiguration.Id = 11;
            this.btnDeleteConfiguration.ImageIndex = 4;
            this.btnDeleteConfiguration.LargeImageIndex = 4;
            this.btnDeleteConfiguration.Name = "btnDeleteConfiguration";
            resources.ApplyResources(toolTipTitleItem11, "toolTipTitleItem11");
            toolTipItem11.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.delete_object_32x32;
            toolTipItem11.Appearance.Options.UseImage = true;
            toolTipItem11.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.delete_object_32x32;
            toolTipItem11.LeftIndent = 6;
            resources.ApplyResources(toolTipItem11, "toolTipItem11");
            superToolTip11.Items.Add(toolTipTitleItem11);
            superToolTip11.Items.Add(toolTipItem11);
            this.btnDeleteConfiguration.SuperTip = superToolTip11;
            this.btnDeleteConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnDeleteConfiguration_ItemClick);
            // 
            // btnRename
            // 
            resources.ApplyResources(this.btnRename, "btnRename");
            this.btnRename.Id = 12;
            this.btnRename.ImageIndex = 10;
            this.btnRename.ItemShortcut = new DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2);
            this.btnRename.LargeImageIndex = 10;
            this.btnRename.Name = "btnRename";
            resources.ApplyResources(toolTipTitleItem12, "toolTipTitleItem12");
            toolTipItem12.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.rename_32x32;
            toolTipItem12.Appearance.Options.UseImage = true;
            toolTipItem12.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.rename_32x32;
            toolTipItem12.LeftIndent = 6;
            resources.ApplyResources(toolTipItem12, "toolTipItem12");
            superToolTip12.Items.Add(toolTipTitleItem12);
            superToolTip12.Items.Add(toolTipItem12);
            this.btnRename.SuperTip = superToolTip12;
            this.btnRename.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnRename_ItemClick);
            // 
            // rgbiSkins
            // 
            resources.ApplyResources(this.rgbiSkins, "rgbiSkins");
            resources.ApplyResources(galleryItemGroup1, "galleryItemGroup1");
            resources.ApplyResources(galleryItemGroup2, "galleryItemGroup2");
            this.rgbiSkins.Gallery.Groups.AddRange(new DevExpress.XtraBars.Ribbon.GalleryItemGroup[] {
            galleryItemGroup1,
            galleryItemGroup2});
            this.rgbiSkins.Id = 14;
            this.rgbiSkins.Name = "rgbiSkins";
            this.rgbiSkins.GalleryInitDropDownGallery += new DevExpress.XtraBars.Ribbon.InplaceGalleryEventHandler(this.rgbiSkins_Gallery_InitDropDownGallery);
            this.rgbiSkins.GalleryItemClick += new DevExpress.XtraBars.Ribbon.GalleryItemClickEventHandler(this.rgbiSkins_Gallery_ItemClick);
            // 
            // btnRefreshWorkstations
            // 
            resources.ApplyResources(this.btnRefreshWorkstations, "btnRefreshWorkstations");
            this.btnRefreshWorkstations.Id = 15;
            this.btnRefreshWorkstations.ImageIndex = 0;
            this.btnRefreshWorkstations.LargeImageIndex = 0;
            this.btnRefreshWorkstations.Name = "btnRefreshWorkstations";
            resources.ApplyResources(toolTipTitleItem13, "toolTipTitleItem13");
            toolTipItem13.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.refresh_32x32;
            toolTipItem13.Appearance.Options.UseImage = true;
            toolTipItem13.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.refresh_32x32;
            toolTipItem13.LeftIndent = 6;
            resources.ApplyResources(toolTipItem13, "toolTipItem13");
            superToolTip13.Items.Add(toolTipTitleItem13);
            superToolTip13.Items.Add(toolTipItem13);
            this.btnRefreshWorkstations.SuperTip = superToolTip13;
            this.btnRefreshWorkstations.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnRefreshWorkstations_ItemClick);
            // 
            // btnTestETL
            // 
            resources.ApplyResources(this.btnTestETL, "btnTestETL");
            this.btnTestETL.Id = 16;
            this.btnTestETL.ImageIndex = 13;
            this.btnTestETL.LargeImageIndex = 13;
            this.btnTestETL.Name = "btnTestETL";
            resources.ApplyResources(toolTipTitleItem14, "toolTipTitleItem14");
            toolTipItem14.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.test_32x32;
            toolTipItem14.Appearance.Options.UseImage = true;
            toolTipItem14.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.test_32x32;
            toolTipItem14.LeftIndent = 6;
            resources.ApplyResources(toolTipItem14, "toolTipItem14");
            superToolTip14.Items.Add(toolTipTitleItem14);
            superToolTip14.Items.Add(toolTipItem14);
            this.btnTestETL.SuperTip = superToolTip14;
            this.btnTestETL.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnTestETL_ItemClick);
            // 
            // btnLoadSQLServers
            // 
            resources.ApplyResources(this.btnLoadSQLServers, "btnLoadSQLServers");
            this.btnLoadSQLServers.Id = 17;
            this.btnLoadSQLServers.ImageIndex = 7;
            this.btnLoadSQLServers.LargeImageIndex = 7;
            this.btnLoadSQLServers.Name = "btnLoadSQLServers";
            resources.ApplyResources(toolTipTitleItem15, "toolTipTitleItem15");
            toolTipItem15.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.loadsql32x32;
            toolTipItem15.Appearance.Options.UseImage = true;
            toolTipItem15.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.loadsql32x32;
            toolTipItem15.LeftIndent = 6;
            resources.ApplyResources(toolTipItem15, "toolTipItem15");
            superToolTip15.Items.Add(toolTipTitleItem15);
            superToolTip15.Items.Add(toolTipItem15);
            this.btnLoadSQLServers.SuperTip = superToolTip15;
            this.btnLoadSQLServers.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnLoadAvailableServers_ItemClick);
            // 
            // barStatus1
            // 
            this.barStatus1.Id = 21;
            this.barStatus1.Name = "barStatus1";
            this.barStatus1.TextAlignment = System.Drawing.StringAlignment.Near;
            // 
            // barStatus
            // 
            this.barStatus.Id = 22;
            this.barStatus.Name = "barStatus";
            this.barStatus.TextAlignment = System.Drawing.StringAlignment.Near;
            // 
            // btnOptions
            // 
            resources.ApplyResources(this.btnOptions, "btnOptions");
            this.btnOptions.Id = 23;
            this.btnOptions.ImageIndex = 12;
            this.btnOptions.LargeImageIndex = 12;
            this.btnOptions.Name = "btnOptions";
            resources.ApplyResources(toolTipTitleItem16, "toolTipTitleItem16");
            toolTipItem16.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.setup_32x32;
            toolTipItem16.Appearance.Options.UseImage = true;
            toolTipItem16.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.setup_32x32;
            toolTipItem16.LeftIndent = 6;
            resources.ApplyResources(toolTipItem16, "toolTipItem16");
            superToolTip16.Items.Add(toolTipTitleItem16);
            superToolTip16.Items.Add(toolTipItem16);
            this.btnOptions.SuperTip = superToolTip16;
            this.btnOptions.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnOptions_ItemClick);
            // 
            // btnGetListOfDatabases
            // 
            resources.ApplyResources(this.btnGetListOfDatabases, "btnGetListOfDatabases");
            this.btnGetListOfDatabases.Id = 24;
            this.btnGetListOfDatabases.ImageIndex = 17;
            this.btnGetListOfDatabases.LargeImageIndex = 17;
            this.btnGetListOfDatabases.Name = "btnGetListOfDatabases";
            resources.ApplyResources(toolTipTitleItem17, "toolTipTitleItem17");
            toolTipItem17.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.databaselist32x32;
            toolTipItem17.Appearance.Options.UseImage = true;
            toolTipItem17.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.databaselist32x32;
            toolTipItem17.LeftIndent = 6;
            resources.ApplyResources(toolTipItem17, "toolTipItem17");
            superToolTip17.Items.Add(toolTipTitleItem17);
            superToolTip17.Items.Add(toolTipItem17);
            this.btnGetListOfDatabases.SuperTip = superToolTip17;
            this.btnGetListOfDatabases.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnGetListOfDatabases_ItemClick);
            // 
            // btnTestConnection
            // 
            resources.ApplyResources(this.btnTestConnection, "btnTestConnection");
            this.btnTestConnection.Id = 25;
            this.btnTestConnection.ImageIndex = 16;
            this.btnTestConnection.LargeImageIndex = 16;
            this.btnTestConnection.Name = "btnTestConnection";
            resources.ApplyResources(toolTipTitleItem18, "toolTipTitleItem18");
            toolTipItem18.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.connecttest32x32;
            toolTipItem18.Appearance.Options.UseImage = true;
            toolTipItem18.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.connecttest32x32;
            toolTipItem18.LeftIndent = 6;
            resources.ApplyResources(toolTipItem18, "toolTipItem18");
            superToolTip18.Items.Add(toolTipTitleItem18);
            superToolTip18.Items.Add(toolTipItem18);
            this.btnTestConnection.SuperTip = superToolTip18;
            this.btnTestConnection.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnTestConnection_ItemClick);
            // 
            // btnCopyCredentials
            // 
            resources.ApplyResources(this.btnCopyCredentials, "btnCopyCredentials");
            this.btnCopyCredentials.Id = 27;
            this.btnCopyCredentials.ImageIndex = 18;
            this.btnCopyCredentials.LargeImageIndex = 18;
            this.btnCopyCredentials.Name = "btnCopyCredentials";
            resources.ApplyResources(toolTipTitleItem19, "toolTipTitleItem19");
            toolTipItem19.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.copycreds32x32;
            toolTipItem19.Appearance.Options.UseImage = true;
            toolTipItem19.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.copycreds32x32;
            toolTipItem19.LeftIndent = 6;
            resources.ApplyResources(toolTipItem19, "toolTipItem19");
            superToolTip19.Items.Add(toolTipTitleItem19);
            superToolTip19.Items.Add(toolTipItem19);
            this.btnCopyCredentials.SuperTip = superToolTip19;
            this.btnCopyCredentials.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnCopyCredentials_ItemClick);
            // 
            // btnConnectWSAServer
            // 
            resources.ApplyResources(this.btnConnectWSAServer, "btnConnectWSAServer");
            this.btnConnectWSAServer.Id = 28;
            this.btnConnectWSAServer.ImageIndex = 15;
            this.btnConnectWSAServer.LargeImageIndex = 15;
            this.btnConnectWSAServer.Name = "btnConnectWSAServer";
            resources.ApplyResources(toolTipTitleItem20, "toolTipTitleItem20");
            toolTipItem20.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.connect32x32;
            toolTipItem20.Appearance.Options.UseImage = true;
            toolTipItem20.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.connect32x32;
            toolTipItem20.LeftIndent = 6;
            resources.ApplyResources(toolTipItem20, "toolTipItem20");
            superToolTip20.Items.Add(toolTipTitleItem20);
            superToolTip20.Items.Add(toolTipItem20);
            this.btnConnectWSAServer.SuperTip = superToolTip20;
            this.btnConnectWSAServer.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnConnectWSAServer_ItemClick);
            // 
            // btnSaveWSAServer
            // 
            resources.ApplyResources(this.btnSaveWSAServer, "btnSaveWSAServer");
            this.btnSaveWSAServer.Id = 29;
            this.btnSaveWSAServer.ImageIndex = 1;
            this.btnSaveWSAServer.LargeImageIndex = 1;
            this.btnSaveWSAServer.Name = "btnSaveWSAServer";
            resources.ApplyResources(toolTipTitleItem21, "toolTipTitleItem21");
            toolTipItem21.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem21.Appearance.Options.UseImage = true;
            toolTipItem21.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.save_32x32;
            toolTipItem21.LeftIndent = 6;
            resources.ApplyResources(toolTipItem21, "toolTipItem21");
            superToolTip21.Items.Add(toolTipTitleItem21);
            superToolTip21.Items.Add(toolTipItem21);
            this.btnSaveWSAServer.SuperTip = superToolTip21;
            this.btnSaveWSAServer.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnSaveWSAServer_ItemClick);
            // 
            // btnAdvanced
            // 
            resources.ApplyResources(this.btnAdvanced, "btnAdvanced");
            this.btnAdvanced.Id = 30;
            this.btnAdvanced.ImageIndex = 14;
            this.btnAdvanced.LargeImageIndex = 14;
            this.btnAdvanced.Name = "btnAdvanced";
            resources.ApplyResources(toolTipTitleItem22, "toolTipTitleItem22");
            toolTipItem22.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.Advanced32x32;
            toolTipItem22.Appearance.Options.UseImage = true;
            toolTipItem22.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.Advanced32x32;
            toolTipItem22.LeftIndent = 6;
            resources.ApplyResources(toolTipItem22, "toolTipItem22");
            superToolTip22.Items.Add(toolTipTitleItem22);
            superToolTip22.Items.Add(toolTipItem22);
            this.btnAdvanced.SuperTip = superToolTip22;
            this.btnAdvanced.CheckedChanged += new DevExpress.XtraBars.ItemClickEventHandler(this.btnAdvanced_CheckedChanged);
            // 
            // btnCopyConfiguration
            // 
            resources.ApplyResources(this.btnCopyConfiguration, "btnCopyConfiguration");
            this.btnCopyConfiguration.Id = 31;
            this.btnCopyConfiguration.ImageIndex = 18;
            this.btnCopyConfiguration.LargeImageIndex = 18;
            this.btnCopyConfiguration.Name = "btnCopyConfiguration";
            resources.ApplyResources(toolTipTitleItem23, "toolTipTitleItem23");
            toolTipItem23.Appearance.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.copycreds32x32;
            toolTipItem23.Appearance.Options.UseImage = true;
            toolTipItem23.Image = global::Galtarix.Reporting.Configuration.Server.Properties.Resources.copycreds32x32;
            toolTipItem23.LeftIndent = 6;
            resources.ApplyResources(toolTipItem23, "toolTipItem23");
            superToolTip23.Items.Add(toolTipTitleItem23);
            superToolTip23.Items.Add(toolTipItem23);
            this.btnCopyConfiguration.SuperTip = superToolTip23;
            this.btnCopyConfiguration.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnCopyConfiguration_ItemClick);
            // 
            // rpcTools
            // 
            resources.ApplyResources(this.rpcTools, "rpcTools");
            this.rpcTools.Name = "rpcTools";
            this.rpcTools.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonDatabase,
            this.ribbonETL,
            this.ribbonWorkstations,
            this.ribbonWSAServer});
            // 
            // ribbonDatabase
            // 
            this.ribbonDatabase.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rpgDatabases});
            this.ribbonDatabase.Name = "ribbonDatabase";
            resources.ApplyResources(this.ribbonDatabase, "ribbonDatabase");
            // 
            // rpgDatabases
            // 
            this.rpgDatabases.ItemLinks.Add(this.btnLoadSQLServers);
            this.rpgDatabases.ItemLinks.Add(this.btnGetListOfDatabases);
            this.rpgDatabases.ItemLinks.Add(this.btnTestConnection);
            this.rpgDatabases.ItemLinks.Add(this.btnCopyConfiguration);
            this.rpgDatabases.Name = "rpgDatabases";
            this.rpgDatabases.ShowCaptionButton = false;
            resources.ApplyResources(this.rpgDatabases, "rpgDatabases");
            // 
            // ribbonETL
            // 
            this.ribbonETL.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rpgEtlSettings});
            this.ribbonETL.Name = "ribbonETL";
            resources.ApplyResources(this.ribbonETL, "ribbonETL");
            // 
            // rpgEtlSettings
            // 
            this.rpgEtlSettings.ItemLinks.Add(this.btnTestETL);
            this.rpgEtlSettings.Name = "rpgEtlSettings";
            this.rpgEtlSettings.ShowCaptionButton = false;
            resources.ApplyResources(this.rpgEtlSettings, "rpgEtlSettings");
            // 
            // ribbonWorkstations
            // 
            this.ribbonWorkstations.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rpgWorkstations});
            this.ribbonWorkstations.Name = "ribbonWorkstations";
            resources.ApplyResources(this.ribbonWorkstations, "ribbonWorkstations");
            // 
            // rpgWorkstations
            // 
            this.rpgWorkstations.ItemLinks.Add(this.btnRefreshWorkstations);
            this.rpgWorkstations.Name = "rpgWorkstations";
            this.rpgWorkstations.ShowCaptionButton = false;
            resources.ApplyResources(this.rpgWorkstations, "rpgWorkstations");
            // 
            // ribbonWSAServer
            // 
            this.ribbonWSAServer.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rpgConfiguration});
            this.ribbonWSAServer.Name = "ribbonWSAServer";
            resources.ApplyResources(this.ribbonWSAServer, "ribbonWSAServer");
            // 
            // rpgConfiguration
            // 
            this.rpgConfiguration.ItemLinks.Add(this.btnConnectWSAServer);
            this.rpgConfiguration.ItemLinks.Add(this.btnSaveWSAServer);
            this.rpgConfiguration.ItemLinks.Add(this.btnAdvanced);
            this.rpgConfiguration.Name = "rpgConfiguration";
            this.rpgConfiguration.ShowCaptionButton = false;
            resources.ApplyResources(this.rpgConfiguration, "rpgConfiguration");
            // 
            // ribbonHome
            // 
            this.ribbonHome.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.rpgEditing});
            this.ribbonHome.Name = "ribbonHome";
            resources.ApplyResources(this.ribbonHome, "ribbonHome");
            // 
            // rpgEditing
            // 
            this.rpgEditing.ItemLinks.Add(this.btnOpenConfiguration);
            this.rpgEditing.ItemLinks.Add(this.btnNewConfiguration);
            this.rpgEditing.ItemLinks.Add(this.btnSaveConfiguration);
            this.rpgEditing.ItemLinks.Add(this.btnReloadConfiguration);
            this.rpgEditing.ItemLinks.Add(this.btnCloseConfiguration);
            this.rpgEditing.ItemLinks.Add(this.btnRename);
            this.rpgEditing.ItemLinks.Add(this.btnDeleteConfiguration);
            this.rpgEditing.Name = "rpgEditing";
            this.rpgEditing.ShowCaptionButton = false;
            resources.ApplyResources(this.rpgEditing, "rpgEditing");
            // 
            // ribbonSkins
            // 
            this.ribbonSkins.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroup1});
            this.ribbonSkins.KeyTip = "K";
            this.ribbonSkins.Name = "ribbonSkins";
            resources.ApplyResources(this.ribbonSkins, "ribbonSkins");
            // 
            // ribbonPageGroup1
            // 
            this.ribbonPageGroup1.ItemLinks.Add(this.rgbiSkins, "K");
            this.ribbonPageGroup1.Name = "ribbonPageGroup1";
            this.ribbonPageGroup1.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup1, "ribbonPageGroup1");
            // 
            // ribbonStatusBar1
            // 
            this.ribbonStatusBar1.ItemLinks.Add(this.barStatus);
            resources.ApplyResources(this.ribbonStatusBar1, "ribbonStatusBar1");
            this.ribbonStatusBar1.Name = "ribbonStatusBar1";
            this.ribbonStatusBar1.Ribbon = this.ribbonControl1;
            // 
            // panelControl1
            // 
            this.panelControl1.Controls.Add(this.splitContainerControl1);
            resources.ApplyResources(this.panelControl1, "panelControl1");
            this.panelControl1.Name = "panelControl1";
            // 
            // pmConfiguration
            // 
            this.pmConfiguration.ItemLinks.Add(this.btnRename);
            this.pmConfiguration.ItemLinks.Add(this.btnSaveConfiguration);
            this.pmConfiguration.ItemLinks.Add(this.btnDeleteConfiguration);
            this.pmConfiguration.ItemLinks.Add(this.btnReloadConfiguration);
            this.pmConfiguration.ItemLinks.Add(this.btnCloseConfiguration);
            this.pmConfiguration.Name = "pmConfiguration";
            this.pmConfiguration.Ribbon = this.ribbonControl1;
            // 
            // pmConfigurations
            // 
            this.pmConfigurations.ItemLinks.Add(this.btnOpenConfiguration);
            this.pmConfigurations.ItemLinks.Add(this.btnNewConfiguration);
            this.pmConfigurations.ItemLinks.Add(this.btnCloseAll);
            this.pmConfigurations.ItemLinks.Add(this.btnSaveAll);
            this.pmConfigurations.Name = "pmConfigurations";
            this.pmConfigurations.Ribbon = this.ribbonControl1;
            // 
            // defaultLookAndFeel
            // 
            this.defaultLookAndFeel.LookAndFeel.SkinName = "Blue";
            // 
            // pmRefreshWorkstations
            // 
            this.pmRefreshWorkstations.ItemLinks.Add(this.btnRefreshWorkstations);
            this.pmRefreshWorkstations.Name = "pmRefreshWorkstations";
            this.pmRefreshWorkstations.Ribbon = this.ribbonControl1;
            // 
            // MainForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panelControl1);
            this.Controls.Add(this.ribbonControl1);
            this.Controls.Add(this.ribbonStatusBar1);
            this.Name = "MainForm";
            this.Ribbon = this.ribbonControl1;
            this.StatusBar = this.ribbonStatusBar1;
            this.Load += new System.EventHandler(this.MainForm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerControl1)).EndInit();
            this.splitContainerControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.treeList1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollectionLarge)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollectionSmall)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.icRibbonLarge)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ribbonControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.applicationMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popRecent)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.icRibbonSmall)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
            this.panelControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pmConfiguration)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pmConfigurations)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pmRefreshWorkstations)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraBars.Ribbon.RibbonControl ribbonControl1;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonHome;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup rpgEditing;
        private DevExpress.XtraBars.BarButtonItem btnAbout;
        private DevExpress.XtraBars.BarButtonItem btnHelp;
        private DevExpress.XtraBars.BarButtonItem btnOpenConfiguration;
        private DevExpress.XtraBars.BarButtonItem btnCloseConfiguration;
        private DevExpress.XtraBars.BarButtonItem btnSaveConfiguration;
        private DevExpress.XtraBars.BarButtonItem btnReloadConfiguration;
        private DevExpress.XtraEditors.PanelControl panelControl1;
        private DevExpress.XtraEditors.SplitContainerControl splitContainerControl1;
        private DevExpress.XtraBars.Ribbon.ApplicationMenu applicationMenu1;
        private DevExpress.XtraBars.BarButtonItem btnSaveAll;
        private DevExpress.XtraBars.Ribbon.RibbonPageCategory rpcTools;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonDatabase;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonETL;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonWorkstations;
        private DevExpress.XtraBars.BarButtonItem btnNewConfiguration;
        private DevExpress.XtraBars.BarButtonItem btnDeleteConfiguration;
        private DevExpress.XtraTreeList.TreeList treeList1;
        private DevExpress.XtraTreeList.Columns.TreeListColumn treeListColumn1;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit;
        private DevExpress.XtraBars.BarButtonItem btnRename;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraBars.PopupMenu pmConfiguration;
        private DevExpress.XtraBars.PopupMenu pmConfigurations;
        private DevExpress.XtraBars.BarButtonItem btnCloseAll;
        private DevExpress.LookAndFeel.DefaultLookAndFeel defaultLookAndFeel;
        private DevExpress.XtraBars.RibbonGalleryBarItem rgbiSkins;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonSkins;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup1;
        private DevExpress.Utils.ImageCollection imageCollectionSmall;
        private DevExpress.XtraBars.BarButtonItem btnRefreshWorkstations;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup rpgWorkstations;
        private DevExpress.XtraBars.BarButtonItem btnTestETL;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup rpgEtlSettings;
        private DevExpress.XtraBars.BarButtonItem btnLoadSQLServers;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup rpgDatabases;
        private DevExpress.XtraBars.PopupMenu pmRefreshWorkstations;
        private DevExpress.XtraBars.BarButtonItem btnExitApp;
        private DevExpress.Utils.ImageCollection icRibbonLarge;
        private DevExpress.Utils.ImageCollection icRibbonSmall;
        private DevExpress.XtraBars.BarStaticItem barStatus1;
        private DevExpress.Utils.ImageCollection imageCollectionLarge;
        private DevExpress.XtraBars.Ribbon.RibbonStatusBar ribbonStatusBar1;
        private DevExpress.XtraBars.BarStaticItem barStatus;
        private DevExpress.XtraBars.Ribbon.Gallery.GalleryControlGallery galleryControlGallery1;
        private DevExpress.XtraBars.PopupMenu popRecent;
        private DevExpress.XtraBars.BarButtonItem btnOptions;
        private DevExpress.XtraBars.BarButtonItem btnGetListOfDatabases;
        private DevExpress.XtraBars.BarButtonItem btnTestConnection;
        private DevExpress.XtraBars.BarButtonItem btnCopyCredentials;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonWSAServer;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup rpgConfiguration;
        private DevExpress.XtraBars.BarButtonItem btnConnectWSAServer;
        private DevExpress.XtraBars.BarButtonItem btnSaveWSAServer;
        private DevExpress.XtraBars.BarCheckItem btnAdvanced;
        private DevExpress.XtraBars.BarButtonItem btnCopyConfiguration;
    }
}
