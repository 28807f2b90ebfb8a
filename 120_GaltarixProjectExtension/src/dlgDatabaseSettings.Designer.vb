Partial Class dlgDatabaseSettings
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFieldDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtAdditionalDel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDelChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkConvToLCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkFirstLineHasCaption As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents picCheckOn As System.Windows.Forms.PictureBox
    Friend WithEvents picCheckOff As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutoUpdate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnModify As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkKeepDBInMemory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtReplace As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents MpsFieldList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents MpsSubPairList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents MpsSubPairList_Panel As System.Windows.Forms.Panel
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider
    'NOTE: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDatabaseSettings))
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Default Field Type", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Not present on document", "")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuFieldType")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuFieldType")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Field")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Default Field Type", "")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Not present on document", "")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Field")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFirstLineHasCaption = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDelChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAdditionalDel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFieldDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkConvToLCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.MpsFieldList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.GroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.MpsSubPairList_Panel = New System.Windows.Forms.Panel()
        Me.MpsSubPairList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.txtReplace = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnExport = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.btnModify = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteSub = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddSub = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAutoUpdate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKeepDBInMemory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rbAlgorithmVersion55AndAbove = New System.Windows.Forms.RadioButton()
        Me.rbAlgorithmVersion50 = New System.Windows.Forms.RadioButton()
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.picCheckOn = New System.Windows.Forms.PictureBox()
        Me.picCheckOff = New System.Windows.Forms.PictureBox()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.grpAlgorithm = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LabelDBProcessingLevel = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ResourceSelector1 = New Galtarix.ProjectExtension.ResourceSelector()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkFirstLineHasCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MpsFieldList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.MpsSubPairList_Panel.SuspendLayout()
        CType(Me.MpsSubPairList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKeepDBInMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCheckOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCheckOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAlgorithm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAlgorithm.SuspendLayout()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFirstLineHasCaption)
        Me.GroupBox1.Controls.Add(Me.txtDelChars)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtAdditionalDel)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFieldDelimiter)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkConvToLCase)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkFirstLineHasCaption
        '
        Me.chkFirstLineHasCaption.BackColor = System.Drawing.Color.Transparent
        Me.chkFirstLineHasCaption.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkFirstLineHasCaption, "chkFirstLineHasCaption")
        Me.chkFirstLineHasCaption.Name = "chkFirstLineHasCaption"
        '
        'txtDelChars
        '
        resources.ApplyResources(Me.txtDelChars, "txtDelChars")
        Me.txtDelChars.Name = "txtDelChars"
        Me.ToolTip1.SetToolTip(Me.txtDelChars, resources.GetString("txtDelChars.ToolTip"))
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtAdditionalDel
        '
        resources.ApplyResources(Me.txtAdditionalDel, "txtAdditionalDel")
        Me.txtAdditionalDel.Name = "txtAdditionalDel"
        Me.ToolTip1.SetToolTip(Me.txtAdditionalDel, resources.GetString("txtAdditionalDel.ToolTip"))
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtFieldDelimiter
        '
        resources.ApplyResources(Me.txtFieldDelimiter, "txtFieldDelimiter")
        Me.txtFieldDelimiter.Name = "txtFieldDelimiter"
        Me.ToolTip1.SetToolTip(Me.txtFieldDelimiter, resources.GetString("txtFieldDelimiter.ToolTip"))
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkConvToLCase
        '
        Me.chkConvToLCase.BackColor = System.Drawing.Color.Transparent
        Me.chkConvToLCase.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkConvToLCase, "chkConvToLCase")
        Me.chkConvToLCase.Name = "chkConvToLCase"
        Me.ToolTip1.SetToolTip(Me.chkConvToLCase, resources.GetString("chkConvToLCase.ToolTip"))
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MpsFieldList)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'MpsFieldList
        '
        resources.ApplyResources(Me.MpsFieldList, "MpsFieldList")
        Me.MpsFieldList.Name = "MpsFieldList"
        Me.MpsFieldList.OcxState = CType(resources.GetObject("MpsFieldList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.MpsSubPairList_Panel)
        Me.GroupBox3.Controls.Add(Me.txtReplace)
        Me.GroupBox3.Controls.Add(Me.txtSearch)
        Me.GroupBox3.Controls.Add(Me.btnExport)
        Me.GroupBox3.Controls.Add(Me.btnImport)
        Me.GroupBox3.Controls.Add(Me.btnModify)
        Me.GroupBox3.Controls.Add(Me.btnDeleteSub)
        Me.GroupBox3.Controls.Add(Me.btnAddSub)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'MpsSubPairList_Panel
        '
        Me.MpsSubPairList_Panel.Controls.Add(Me.MpsSubPairList)
        resources.ApplyResources(Me.MpsSubPairList_Panel, "MpsSubPairList_Panel")
        Me.MpsSubPairList_Panel.Name = "MpsSubPairList_Panel"
        '
        'MpsSubPairList
        '
        resources.ApplyResources(Me.MpsSubPairList, "MpsSubPairList")
        Me.MpsSubPairList.Name = "MpsSubPairList"
        Me.MpsSubPairList.OcxState = CType(resources.GetObject("MpsSubPairList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'txtReplace
        '
        resources.ApplyResources(Me.txtReplace, "txtReplace")
        Me.txtReplace.Name = "txtReplace"
        Me.ToolTip1.SetToolTip(Me.txtReplace, resources.GetString("txtReplace.ToolTip"))
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.Name = "txtSearch"
        Me.ToolTip1.SetToolTip(Me.txtSearch, resources.GetString("txtSearch.ToolTip"))
        '
        'btnExport
        '
        Me.btnExport.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.Name = "btnExport"
        '
        'btnImport
        '
        Me.btnImport.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.Name = "btnImport"
        '
        'btnModify
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnModify.Appearance = Appearance1
        Me.btnModify.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnModify, "btnModify")
        Me.btnModify.Name = "btnModify"
        Me.ToolTip1.SetToolTip(Me.btnModify, resources.GetString("btnModify.ToolTip"))
        '
        'btnDeleteSub
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnDeleteSub.Appearance = Appearance2
        Me.btnDeleteSub.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDeleteSub, "btnDeleteSub")
        Me.btnDeleteSub.Name = "btnDeleteSub"
        Me.ToolTip1.SetToolTip(Me.btnDeleteSub, resources.GetString("btnDeleteSub.ToolTip"))
        '
        'btnAddSub
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnAddSub.Appearance = Appearance3
        Me.btnAddSub.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAddSub, "btnAddSub")
        Me.btnAddSub.Name = "btnAddSub"
        Me.ToolTip1.SetToolTip(Me.btnAddSub, resources.GetString("btnAddSub.ToolTip"))
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAutoUpdate, "chkAutoUpdate")
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.ToolTip1.SetToolTip(Me.chkAutoUpdate, resources.GetString("chkAutoUpdate.ToolTip"))
        '
        'chkKeepDBInMemory
        '
        Me.chkKeepDBInMemory.BackColor = System.Drawing.Color.Transparent
        Me.chkKeepDBInMemory.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkKeepDBInMemory, "chkKeepDBInMemory")
        Me.chkKeepDBInMemory.Name = "chkKeepDBInMemory"
        Me.ToolTip1.SetToolTip(Me.chkKeepDBInMemory, resources.GetString("chkKeepDBInMemory.ToolTip"))
        '
        'rbAlgorithmVersion55AndAbove
        '
        Me.rbAlgorithmVersion55AndAbove.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.rbAlgorithmVersion55AndAbove, "rbAlgorithmVersion55AndAbove")
        Me.rbAlgorithmVersion55AndAbove.Name = "rbAlgorithmVersion55AndAbove"
        Me.rbAlgorithmVersion55AndAbove.UseVisualStyleBackColor = False
        '
        'rbAlgorithmVersion50
        '
        Me.rbAlgorithmVersion50.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.rbAlgorithmVersion50, "rbAlgorithmVersion50")
        Me.rbAlgorithmVersion50.Name = "rbAlgorithmVersion50"
        Me.rbAlgorithmVersion50.UseVisualStyleBackColor = False
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Left
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Left, "_frmDatabaseSettings_Toolbars_Dock_Area_Left")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Left"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        UltraToolbar1.ShowInToolbarList = False
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        resources.ApplyResources(PopupMenuTool2.SharedPropsInternal, "PopupMenuTool2.SharedPropsInternal")
        PopupMenuTool2.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, StateButtonTool1, StateButtonTool2})
        PopupMenuTool2.ForceApplyResources = "SharedPropsInternal"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        StateButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        resources.ApplyResources(StateButtonTool3.SharedPropsInternal, "StateButtonTool3.SharedPropsInternal")
        StateButtonTool3.ForceApplyResources = "SharedPropsInternal"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        resources.ApplyResources(StateButtonTool4.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
        StateButtonTool4.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool2.SharedPropsInternal, "ButtonTool2.SharedPropsInternal")
        ButtonTool2.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, StateButtonTool3, StateButtonTool4, ButtonTool2})
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Right
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Right, "_frmDatabaseSettings_Toolbars_Dock_Area_Right")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Right"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Top
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Top, "_frmDatabaseSettings_Toolbars_Dock_Area_Top")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Top"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Bottom
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom, "_frmDatabaseSettings_Toolbars_Dock_Area_Bottom")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Bottom"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'picCheckOn
        '
        resources.ApplyResources(Me.picCheckOn, "picCheckOn")
        Me.picCheckOn.Name = "picCheckOn"
        Me.picCheckOn.TabStop = False
        '
        'picCheckOff
        '
        resources.ApplyResources(Me.picCheckOff, "picCheckOff")
        Me.picCheckOff.Name = "picCheckOff"
        Me.picCheckOff.TabStop = False
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnHelp.Appearance = Appearance4
        Me.btnHelp.Name = "btnHelp"
        '
        'grpAlgorithm
        '
        Me.grpAlgorithm.Controls.Add(Me.LabelDBProcessingLevel)
        Me.grpAlgorithm.Controls.Add(Me.rbAlgorithmVersion55AndAbove)
        Me.grpAlgorithm.Controls.Add(Me.rbAlgorithmVersion50)
        Me.grpAlgorithm.Controls.Add(Me.chkKeepDBInMemory)
        Me.grpAlgorithm.Controls.Add(Me.chkAutoUpdate)
        resources.ApplyResources(Me.grpAlgorithm, "grpAlgorithm")
        Me.grpAlgorithm.Name = "grpAlgorithm"
        Me.grpAlgorithm.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'LabelDBProcessingLevel
        '
        Me.LabelDBProcessingLevel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LabelDBProcessingLevel, "LabelDBProcessingLevel")
        Me.LabelDBProcessingLevel.Name = "LabelDBProcessingLevel"
        '
        'OpenFileDialog1
        '
        '
        'SaveFileDialog1
        '
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        resources.ApplyResources(Me.ep1, "ep1")
        '
        'ResourceSelector1
        '
        resources.ApplyResources(Me.ResourceSelector1, "ResourceSelector1")
        Me.ResourceSelector1.Name = "ResourceSelector1"
        '
        'dlgDatabaseSettings
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.ResourceSelector1)
        Me.Controls.Add(Me.grpAlgorithm)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.picCheckOff)
        Me.Controls.Add(Me.picCheckOn)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDatabaseSettings"
        Me.ShowInTaskbar = False
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.chkFirstLineHasCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.MpsFieldList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.MpsSubPairList_Panel.ResumeLayout(False)
        CType(Me.MpsSubPairList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKeepDBInMemory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCheckOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCheckOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAlgorithm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAlgorithm.ResumeLayout(False)
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAlgorithm As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbAlgorithmVersion55AndAbove As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlgorithmVersion50 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelDBProcessingLevel As System.Windows.Forms.Label
    Friend WithEvents ResourceSelector1 As Global.Galtarix.ProjectExtension.ResourceSelector
End Class
