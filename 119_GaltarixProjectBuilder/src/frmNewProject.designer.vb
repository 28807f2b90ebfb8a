Partial Class frmNewProject

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewProject))
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance8 = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Appearance9 = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Appearance10 = New Infragistics.Win.Appearance
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Appearance11 = New Infragistics.Win.Appearance
        Appearance12 = New Infragistics.Win.Appearance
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
        Me.txtContentExt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblContentExt = New System.Windows.Forms.Label
        Me.lblContentInfo = New System.Windows.Forms.Label
        Me.btnContentPath = New Infragistics.Win.Misc.UltraButton
        Me.txtContentPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblContentPath = New System.Windows.Forms.Label
        Me.chkImportForContentCLS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblLayoutExt = New System.Windows.Forms.Label
        Me.txtLayoutExt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLayoutInfo = New System.Windows.Forms.Label
        Me.btnLayoutPath = New Infragistics.Win.Misc.UltraButton
        Me.txtLayoutPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLayoutPath = New System.Windows.Forms.Label
        Me.chkImportForLayoutCLS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnBack = New Infragistics.Win.Misc.UltraButton
        Me.btnNext = New Infragistics.Win.Misc.UltraButton
        Me.btnFinish = New Infragistics.Win.Misc.UltraButton
        Me.tabNewProject = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtContentExt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContentPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtLayoutExt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayoutPath, System.ComponentModel.ISupportInitialize).BeginInit()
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
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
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
        Me.UltraTabPageControl2.Controls.Add(Me.txtContentExt)
        Me.UltraTabPageControl2.Controls.Add(Me.lblContentExt)
        Me.UltraTabPageControl2.Controls.Add(Me.lblContentInfo)
        Me.UltraTabPageControl2.Controls.Add(Me.btnContentPath)
        Me.UltraTabPageControl2.Controls.Add(Me.txtContentPath)
        Me.UltraTabPageControl2.Controls.Add(Me.lblContentPath)
        Me.UltraTabPageControl2.Controls.Add(Me.chkImportForContentCLS)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'txtContentExt
        '
        resources.ApplyResources(Me.txtContentExt, "txtContentExt")
        Me.txtContentExt.MaxLength = 3
        Me.txtContentExt.Name = "txtContentExt"
        Me.txtContentExt.ReadOnly = True
        '
        'lblContentExt
        '
        Me.lblContentExt.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblContentExt, "lblContentExt")
        Me.lblContentExt.Name = "lblContentExt"
        '
        'lblContentInfo
        '
        Me.lblContentInfo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblContentInfo, "lblContentInfo")
        Me.lblContentInfo.Name = "lblContentInfo"
        '
        'btnContentPath
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnContentPath.Appearance = Appearance5
        resources.ApplyResources(Me.btnContentPath, "btnContentPath")
        Me.btnContentPath.Name = "btnContentPath"
        '
        'txtContentPath
        '
        resources.ApplyResources(Me.txtContentPath, "txtContentPath")
        Me.txtContentPath.Name = "txtContentPath"
        '
        'lblContentPath
        '
        Me.lblContentPath.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblContentPath, "lblContentPath")
        Me.lblContentPath.Name = "lblContentPath"
        '
        'chkImportForContentCLS
        '
        Me.chkImportForContentCLS.BackColor = System.Drawing.Color.Transparent
        Me.chkImportForContentCLS.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkImportForContentCLS, "chkImportForContentCLS")
        Me.chkImportForContentCLS.Name = "chkImportForContentCLS"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.lblLayoutExt)
        Me.UltraTabPageControl3.Controls.Add(Me.txtLayoutExt)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLayoutInfo)
        Me.UltraTabPageControl3.Controls.Add(Me.btnLayoutPath)
        Me.UltraTabPageControl3.Controls.Add(Me.txtLayoutPath)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLayoutPath)
        Me.UltraTabPageControl3.Controls.Add(Me.chkImportForLayoutCLS)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'lblLayoutExt
        '
        Me.lblLayoutExt.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLayoutExt, "lblLayoutExt")
        Me.lblLayoutExt.Name = "lblLayoutExt"
        '
        'txtLayoutExt
        '
        resources.ApplyResources(Me.txtLayoutExt, "txtLayoutExt")
        Me.txtLayoutExt.Name = "txtLayoutExt"
        Me.txtLayoutExt.ReadOnly = True
        '
        'lblLayoutInfo
        '
        Me.lblLayoutInfo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLayoutInfo, "lblLayoutInfo")
        Me.lblLayoutInfo.Name = "lblLayoutInfo"
        '
        'btnLayoutPath
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnLayoutPath.Appearance = Appearance6
        resources.ApplyResources(Me.btnLayoutPath, "btnLayoutPath")
        Me.btnLayoutPath.Name = "btnLayoutPath"
        '
        'txtLayoutPath
        '
        resources.ApplyResources(Me.txtLayoutPath, "txtLayoutPath")
        Me.txtLayoutPath.Name = "txtLayoutPath"
        '
        'lblLayoutPath
        '
        Me.lblLayoutPath.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLayoutPath, "lblLayoutPath")
        Me.lblLayoutPath.Name = "lblLayoutPath"
        '
        'chkImportForLayoutCLS
        '
        Me.chkImportForLayoutCLS.BackColor = System.Drawing.Color.Transparent
        Me.chkImportForLayoutCLS.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkImportForLayoutCLS, "chkImportForLayoutCLS")
        Me.chkImportForLayoutCLS.Name = "chkImportForLayoutCLS"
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
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnBack.Appearance = Appearance7
        Me.btnBack.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBack.Name = "btnBack"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.btnNext.Appearance = Appearance8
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
        'tabNewProject
        '
        Me.tabNewProject.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabNewProject.Controls.Add(Me.UltraTabPageControl1)
        Me.tabNewProject.Controls.Add(Me.UltraTabPageControl2)
        Me.tabNewProject.Controls.Add(Me.UltraTabPageControl3)
        Me.tabNewProject.ImageList = Me.ImageList1
        resources.ApplyResources(Me.tabNewProject, "tabNewProject")
        Me.tabNewProject.Name = "tabNewProject"
        Me.tabNewProject.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabNewProject.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabNewProject.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        Appearance9.Image = CType(0, Object)
        UltraTab1.Appearance = Appearance9
        UltraTab1.Key = "Project Folder"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        Appearance10.Image = CType(1, Object)
        UltraTab2.Appearance = Appearance10
        UltraTab2.Key = "Content Classification"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Appearance11.Image = CType(2, Object)
        UltraTab3.Appearance = Appearance11
        UltraTab3.Key = "Layout Classification"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        Me.tabNewProject.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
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
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.btnHelp.Appearance = Appearance12
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'frmNewProject
        '
        Me.AcceptButton = Me.btnNext
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tabNewProject)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.btnHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewProject"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.txtContentExt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContentPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.txtLayoutExt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayoutPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabNewProject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNewProject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnBack As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnNext As Infragistics.Win.Misc.UltraButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents btnSelBaseFolder As Infragistics.Win.Misc.UltraButton
    Public WithEvents txtProjName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents chkDeleteFiles As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents btnFinish As Infragistics.Win.Misc.UltraButton
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkImportForContentCLS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkImportForLayoutCLS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblContentPath As System.Windows.Forms.Label
    Friend WithEvents txtContentPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnContentPath As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLayoutPath As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtLayoutPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLayoutPath As System.Windows.Forms.Label
    Friend WithEvents lblContentInfo As System.Windows.Forms.Label
    Friend WithEvents lblLayoutInfo As System.Windows.Forms.Label
    Friend WithEvents txtLayoutExt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblContentExt As System.Windows.Forms.Label
    Friend WithEvents txtContentExt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLayoutExt As System.Windows.Forms.Label
    Friend WithEvents lblProjectLocation As System.Windows.Forms.Label
    Friend WithEvents txtFullProjPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents txtProjRoot As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabNewProject As Infragistics.Win.UltraWinTabControl.UltraTabControl
End Class
