Option Strict Off
Option Explicit On
Partial Class dlgNewInvoiceProject
#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tabNewProject As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtFullProjPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProjectLocation As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtProjRoot As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents btnSelBaseFolder As Infragistics.Win.Misc.UltraButton
    Public WithEvents txtProjName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents chkDeleteFiles As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgNewInvoiceProject))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraListViewItem1 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("tzuh", Nothing, Nothing)
        Dim UltraListViewItem2 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("uizizui", Nothing, Nothing)
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtFullProjPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblProjectLocation = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtProjRoot = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnSelBaseFolder = New Infragistics.Win.Misc.UltraButton
        Me.txtProjName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkDeleteFiles = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.chkShowProjectDetails = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.ulvCountries = New Infragistics.Win.UltraWinListView.UltraListView
        Me.tabNewProject = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnBack = New Infragistics.Win.Misc.UltraButton
        Me.btnNext = New Infragistics.Win.Misc.UltraButton
        Me.btnFinish = New Infragistics.Win.Misc.UltraButton
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.ulvCountries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabNewProject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNewProject.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txtFullProjPath)
        Me.UltraTabPageControl1.Controls.Add(Me.lblProjectLocation)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1.Controls.Add(Me.txtProjRoot)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSelBaseFolder)
        Me.UltraTabPageControl1.Controls.Add(Me.txtProjName)
        Me.UltraTabPageControl1.Controls.Add(Me.chkDeleteFiles)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'txtFullProjPath
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.txtFullProjPath.Appearance = Appearance1
        Me.txtFullProjPath.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.txtFullProjPath, "txtFullProjPath")
        Me.txtFullProjPath.Name = "txtFullProjPath"
        Me.txtFullProjPath.ReadOnly = True
        '
        'lblProjectLocation
        '
        Me.lblProjectLocation.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblProjectLocation, "lblProjectLocation")
        Me.lblProjectLocation.Name = "lblProjectLocation"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'txtProjRoot
        '
        Me.txtProjRoot.AcceptsReturn = True
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.txtProjRoot.Appearance = Appearance2
        resources.ApplyResources(Me.txtProjRoot, "txtProjRoot")
        Me.txtProjRoot.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjRoot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjRoot.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjRoot.MaxLength = 0
        Me.txtProjRoot.Name = "txtProjRoot"
        '
        'btnSelBaseFolder
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnSelBaseFolder.Appearance = Appearance3
        Me.btnSelBaseFolder.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnSelBaseFolder.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnSelBaseFolder, "btnSelBaseFolder")
        Me.btnSelBaseFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelBaseFolder.Name = "btnSelBaseFolder"
        '
        'txtProjName
        '
        Me.txtProjName.AcceptsReturn = True
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.txtProjName.Appearance = Appearance4
        resources.ApplyResources(Me.txtProjName, "txtProjName")
        Me.txtProjName.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjName.MaxLength = 0
        Me.txtProjName.Name = "txtProjName"
        '
        'chkDeleteFiles
        '
        Me.chkDeleteFiles.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteFiles.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDeleteFiles.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkDeleteFiles, "chkDeleteFiles")
        Me.chkDeleteFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeleteFiles.Name = "chkDeleteFiles"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.chkShowProjectDetails)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraGroupBox4)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'UltraLabel1
        '
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Appearance12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.UltraLabel1.Appearance = Appearance12
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'chkShowProjectDetails
        '
        Me.chkShowProjectDetails.BackColor = System.Drawing.Color.Transparent
        Me.chkShowProjectDetails.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkShowProjectDetails, "chkShowProjectDetails")
        Me.chkShowProjectDetails.Name = "chkShowProjectDetails"
        '
        'UltraGroupBox4
        '
        resources.ApplyResources(Me.UltraGroupBox4, "UltraGroupBox4")
        Appearance13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        Me.UltraGroupBox4.Appearance = Appearance13
        Me.UltraGroupBox4.Controls.Add(Me.ulvCountries)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ulvCountries
        '
        resources.ApplyResources(Me.ulvCountries, "ulvCountries")
        UltraListViewItem2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ulvCountries.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {UltraListViewItem1, UltraListViewItem2})
        Me.ulvCountries.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.ItemSettings.TipStyle = Infragistics.Win.UltraWinListView.ItemTipStyle.PartialTextAndImage
        Me.ulvCountries.MainColumn.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.AllowSizing = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.DataType = GetType(String)
        Me.ulvCountries.Name = "ulvCountries"
        Me.ulvCountries.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.ulvCountries.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.ulvCountries.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.ulvCountries.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.ulvCountries.ViewSettingsList.MultiColumn = False
        '
        'tabNewProject
        '
        resources.ApplyResources(Me.tabNewProject, "tabNewProject")
        Me.tabNewProject.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabNewProject.Controls.Add(Me.UltraTabPageControl1)
        Me.tabNewProject.Controls.Add(Me.UltraTabPageControl2)
        Me.tabNewProject.ImageList = Me.ImageList1
        Me.tabNewProject.Name = "tabNewProject"
        Me.tabNewProject.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabNewProject.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabNewProject.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        Appearance7.Image = CType(0, Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        UltraTab1.Appearance = Appearance7
        UltraTab1.Key = "Project Folder"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        Appearance8.Image = CType(1, Object)
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        UltraTab2.Appearance = Appearance8
        UltraTab2.Key = "Tax Model"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabNewProject.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabNewProject.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "Globe_All.ico")
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance9
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'btnBack
        '
        resources.ApplyResources(Me.btnBack, "btnBack")
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.btnBack.Appearance = Appearance10
        Me.btnBack.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBack.Name = "btnBack"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = ""
        Me.btnNext.Appearance = Appearance11
        Me.btnNext.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Name = "btnNext"
        '
        'btnFinish
        '
        resources.ApplyResources(Me.btnFinish, "btnFinish")
        Me.btnFinish.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnFinish.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFinish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFinish.Name = "btnFinish"
        '
        'dlgNewInvoiceProject
        '
        Me.AcceptButton = Me.btnFinish
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.tabNewProject)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNewInvoiceProject"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        CType(Me.ulvCountries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabNewProject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNewProject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnBack As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnNext As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnFinish As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkShowProjectDetails As Infragistics.Win.UltraWinEditors.UltraCheckEditor
#End Region 
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulvCountries As Infragistics.Win.UltraWinListView.UltraListView
End Class
