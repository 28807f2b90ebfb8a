<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlClassOptions
    Inherits System.Windows.Forms.UserControl

#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlClassOptions))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpSubTree = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbSubtreeParentClass = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkSubClassification = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtSubClsMinDist = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSubClsMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tbSubClsMinDist = New Galtarix.Shared.TrackBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbSubClsMinConf = New Galtarix.Shared.TrackBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbRedirect = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkValidClsResult = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkVisibleInKeyingModules = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpRedirection = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpDocSep = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optDocSep = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblDocSep = New System.Windows.Forms.Label()
        Me.nudDocSepFPL = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblDocSepFirstPage = New System.Windows.Forms.Label()
        Me.lblDocSepFPL = New System.Windows.Forms.Label()
        Me.cmbDocSepFirstPage = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkDocSep = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpOCR = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmbOcrProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnEditProfile = New Infragistics.Win.Misc.UltraButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnOCR = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.grpSubTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSubTree.SuspendLayout()
        CType(Me.cmbSubtreeParentClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubClsMinDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubClsMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRedirect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRedirection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRedirection.SuspendLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grpDocSep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDocSep.SuspendLayout()
        CType(Me.optDocSep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDocSepFPL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDocSepFirstPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOCR.SuspendLayout()
        CType(Me.cmbOcrProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSubTree
        '
        Me.grpSubTree.Controls.Add(Me.Label5)
        Me.grpSubTree.Controls.Add(Me.cmbSubtreeParentClass)
        Me.grpSubTree.Controls.Add(Me.chkSubClassification)
        Me.grpSubTree.Controls.Add(Me.txtSubClsMinDist)
        Me.grpSubTree.Controls.Add(Me.txtSubClsMinConf)
        Me.grpSubTree.Controls.Add(Me.tbSubClsMinDist)
        Me.grpSubTree.Controls.Add(Me.Label2)
        Me.grpSubTree.Controls.Add(Me.Label1)
        Me.grpSubTree.Controls.Add(Me.tbSubClsMinConf)
        resources.ApplyResources(Me.grpSubTree, "grpSubTree")
        Me.grpSubTree.Name = "grpSubTree"
        Me.grpSubTree.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2000
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cmbSubtreeParentClass
        '
        Me.cmbSubtreeParentClass.DropDownListWidth = -1
        Me.cmbSubtreeParentClass.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbSubtreeParentClass, "cmbSubtreeParentClass")
        Me.cmbSubtreeParentClass.MaxLength = 0
        Me.cmbSubtreeParentClass.Name = "cmbSubtreeParentClass"
        Me.cmbSubtreeParentClass.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.ToolTip1.SetToolTip(Me.cmbSubtreeParentClass, resources.GetString("cmbSubtreeParentClass.ToolTip"))
        '
        'chkSubClassification
        '
        Me.chkSubClassification.BackColor = System.Drawing.Color.Transparent
        Me.chkSubClassification.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkSubClassification, "chkSubClassification")
        Me.chkSubClassification.Name = "chkSubClassification"
        Me.ToolTip1.SetToolTip(Me.chkSubClassification, resources.GetString("chkSubClassification.ToolTip"))
        '
        'txtSubClsMinDist
        '
        resources.ApplyResources(Me.txtSubClsMinDist, "txtSubClsMinDist")
        Me.txtSubClsMinDist.MaxLength = 8
        Me.txtSubClsMinDist.Name = "txtSubClsMinDist"
        Me.ToolTip1.SetToolTip(Me.txtSubClsMinDist, resources.GetString("txtSubClsMinDist.ToolTip"))
        '
        'txtSubClsMinConf
        '
        resources.ApplyResources(Me.txtSubClsMinConf, "txtSubClsMinConf")
        Me.txtSubClsMinConf.MaxLength = 8
        Me.txtSubClsMinConf.Name = "txtSubClsMinConf"
        Me.ToolTip1.SetToolTip(Me.txtSubClsMinConf, resources.GetString("txtSubClsMinConf.ToolTip"))
        '
        'tbSubClsMinDist
        '
        Me.tbSubClsMinDist.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbSubClsMinDist, "tbSubClsMinDist")
        Me.tbSubClsMinDist.LargeChange = 10
        Me.tbSubClsMinDist.Maximum = 100
        Me.tbSubClsMinDist.Name = "tbSubClsMinDist"
        Me.tbSubClsMinDist.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbSubClsMinDist, resources.GetString("tbSubClsMinDist.ToolTip"))
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbSubClsMinConf
        '
        Me.tbSubClsMinConf.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbSubClsMinConf, "tbSubClsMinConf")
        Me.tbSubClsMinConf.LargeChange = 10
        Me.tbSubClsMinConf.Maximum = 100
        Me.tbSubClsMinConf.Name = "tbSubClsMinConf"
        Me.tbSubClsMinConf.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbSubClsMinConf, resources.GetString("tbSubClsMinConf.ToolTip"))
        '
        'cmbRedirect
        '
        Me.cmbRedirect.DropDownListWidth = -1
        Me.cmbRedirect.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbRedirect, "cmbRedirect")
        Me.cmbRedirect.MaxLength = 0
        Me.cmbRedirect.Name = "cmbRedirect"
        Me.cmbRedirect.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.ToolTip1.SetToolTip(Me.cmbRedirect, resources.GetString("cmbRedirect.ToolTip"))
        '
        'chkValidClsResult
        '
        Me.chkValidClsResult.BackColor = System.Drawing.Color.Transparent
        Me.chkValidClsResult.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkValidClsResult, "chkValidClsResult")
        Me.chkValidClsResult.Name = "chkValidClsResult"
        Me.ToolTip1.SetToolTip(Me.chkValidClsResult, resources.GetString("chkValidClsResult.ToolTip"))
        '
        'chkVisibleInKeyingModules
        '
        Me.chkVisibleInKeyingModules.BackColor = System.Drawing.Color.Transparent
        Me.chkVisibleInKeyingModules.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkVisibleInKeyingModules, "chkVisibleInKeyingModules")
        Me.chkVisibleInKeyingModules.Name = "chkVisibleInKeyingModules"
        Me.ToolTip1.SetToolTip(Me.chkVisibleInKeyingModules, resources.GetString("chkVisibleInKeyingModules.ToolTip"))
        '
        'grpRedirection
        '
        Me.grpRedirection.Controls.Add(Me.Label3)
        Me.grpRedirection.Controls.Add(Me.cmbRedirect)
        resources.ApplyResources(Me.grpRedirection, "grpRedirection")
        Me.grpRedirection.Name = "grpRedirection"
        Me.grpRedirection.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2000
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkVisibleInKeyingModules)
        Me.GroupBox3.Controls.Add(Me.chkValidClsResult)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2000
        '
        'grpDocSep
        '
        Me.grpDocSep.Controls.Add(Me.optDocSep)
        Me.grpDocSep.Controls.Add(Me.lblDocSep)
        Me.grpDocSep.Controls.Add(Me.nudDocSepFPL)
        Me.grpDocSep.Controls.Add(Me.lblDocSepFirstPage)
        Me.grpDocSep.Controls.Add(Me.lblDocSepFPL)
        Me.grpDocSep.Controls.Add(Me.cmbDocSepFirstPage)
        Me.grpDocSep.Controls.Add(Me.chkDocSep)
        resources.ApplyResources(Me.grpDocSep, "grpDocSep")
        Me.grpDocSep.Name = "grpDocSep"
        Me.grpDocSep.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2000
        '
        'optDocSep
        '
        Appearance1.BackColorDisabled = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.optDocSep.Appearance = Appearance1
        Me.optDocSep.BackColor = System.Drawing.Color.Transparent
        Me.optDocSep.BackColorInternal = System.Drawing.Color.Transparent
        Me.optDocSep.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "ValueListItem0"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optDocSep.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optDocSep.ItemSpacingHorizontal = 8
        resources.ApplyResources(Me.optDocSep, "optDocSep")
        Me.optDocSep.Name = "optDocSep"
        Me.optDocSep.TextIndentation = 4
        '
        'lblDocSep
        '
        Me.lblDocSep.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDocSep, "lblDocSep")
        Me.lblDocSep.Name = "lblDocSep"
        '
        'nudDocSepFPL
        '
        resources.ApplyResources(Me.nudDocSepFPL, "nudDocSepFPL")
        Me.nudDocSepFPL.MaskInput = "nn"
        Me.nudDocSepFPL.Name = "nudDocSepFPL"
        Me.nudDocSepFPL.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudDocSepFPL.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        '
        'lblDocSepFirstPage
        '
        Me.lblDocSepFirstPage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDocSepFirstPage, "lblDocSepFirstPage")
        Me.lblDocSepFirstPage.Name = "lblDocSepFirstPage"
        '
        'lblDocSepFPL
        '
        Me.lblDocSepFPL.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDocSepFPL, "lblDocSepFPL")
        Me.lblDocSepFPL.Name = "lblDocSepFPL"
        '
        'cmbDocSepFirstPage
        '
        Me.cmbDocSepFirstPage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbDocSepFirstPage, "cmbDocSepFirstPage")
        Me.cmbDocSepFirstPage.Name = "cmbDocSepFirstPage"
        Me.cmbDocSepFirstPage.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        '
        'chkDocSep
        '
        Me.chkDocSep.BackColor = System.Drawing.Color.Transparent
        Me.chkDocSep.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDocSep, "chkDocSep")
        Me.chkDocSep.Name = "chkDocSep"
        '
        'grpOCR
        '
        Me.grpOCR.Controls.Add(Me.cmbOcrProfiles)
        Me.grpOCR.Controls.Add(Me.btnEditProfile)
        Me.grpOCR.Controls.Add(Me.Label4)
        Me.grpOCR.Controls.Add(Me.btnOCR)
        resources.ApplyResources(Me.grpOCR, "grpOCR")
        Me.grpOCR.Name = "grpOCR"
        Me.grpOCR.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2000
        '
        'cmbOcrProfiles
        '
        resources.ApplyResources(Me.cmbOcrProfiles, "cmbOcrProfiles")
        Me.cmbOcrProfiles.DropDownListWidth = -1
        Me.cmbOcrProfiles.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbOcrProfiles.Name = "cmbOcrProfiles"
        Me.cmbOcrProfiles.ShowOverflowIndicator = True
        '
        'btnEditProfile
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnEditProfile.Appearance = Appearance2
        Me.btnEditProfile.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnEditProfile, "btnEditProfile")
        Me.btnEditProfile.Name = "btnEditProfile"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnOCR
        '
        resources.ApplyResources(Me.btnOCR, "btnOCR")
        Me.btnOCR.Name = "btnOCR"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlClassOptions
        '
        Me.Controls.Add(Me.grpOCR)
        Me.Controls.Add(Me.grpDocSep)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpRedirection)
        Me.Controls.Add(Me.grpSubTree)
        Me.Name = "ctlClassOptions"
        resources.ApplyResources(Me, "$this")
        CType(Me.grpSubTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSubTree.ResumeLayout(False)
        Me.grpSubTree.PerformLayout()
        CType(Me.cmbSubtreeParentClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubClsMinDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubClsMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRedirect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRedirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRedirection.ResumeLayout(False)
        Me.grpRedirection.PerformLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grpDocSep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDocSep.ResumeLayout(False)
        Me.grpDocSep.PerformLayout()
        CType(Me.optDocSep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDocSepFPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDocSepFirstPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOCR.ResumeLayout(False)
        Me.grpOCR.PerformLayout()
        CType(Me.cmbOcrProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents txtSubClsMinDist As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents txtSubClsMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents tbSubClsMinDist As Galtarix.Shared.TrackBar
	Friend WithEvents tbSubClsMinConf As Galtarix.Shared.TrackBar
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents chkSubClassification As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents cmbRedirect As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents chkValidClsResult As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents grpDocSep As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents optDocSep As Infragistics.Win.UltraWinEditors.UltraOptionSet
	Friend WithEvents chkDocSep As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents lblDocSep As System.Windows.Forms.Label
	Friend WithEvents nudDocSepFPL As Infragistics.Win.UltraWinEditors.UltraNumericEditor
	Friend WithEvents lblDocSepFirstPage As System.Windows.Forms.Label
	Friend WithEvents lblDocSepFPL As System.Windows.Forms.Label
	Friend WithEvents cmbDocSepFirstPage As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents chkVisibleInKeyingModules As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents grpOCR As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents btnOCR As Infragistics.Win.Misc.UltraButton
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents cmbOcrProfiles As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents btnEditProfile As Infragistics.Win.Misc.UltraButton
	Friend WithEvents grpSubTree As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents grpRedirection As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSubtreeParentClass As Infragistics.Win.UltraWinEditors.UltraComboEditor
#End Region
End Class
