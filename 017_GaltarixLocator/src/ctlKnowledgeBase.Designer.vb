<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlKnowledgeBase
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents Panel_KBList As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlKnowledgeBase))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Panel_KBList = New System.Windows.Forms.Panel()
        Me.grpKBList = New Infragistics.Win.Misc.UltraGroupBox()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TemplName = New System.Windows.Forms.ColumnHeader()
        Me.LicInfo = New System.Windows.Forms.ColumnHeader()
        Me.DateCreated = New System.Windows.Forms.ColumnHeader()
        Me.NumSamples = New System.Windows.Forms.ColumnHeader()
        Me.KBType = New System.Windows.Forms.ColumnHeader()
        Me.KBAlgo = New System.Windows.Forms.ColumnHeader()
        Me.Owner = New System.Windows.Forms.ColumnHeader()
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.uceSelectedClass = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.grpDetails = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.pnlKnowledgeBases = New System.Windows.Forms.Panel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lvKnowledgeBases = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.UltraExpandableGroupBox1 = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.Panel_KBDetails = New System.Windows.Forms.Panel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAlgo = New Infragistics.Win.Misc.UltraLabel()
        Me.picInvalid = New System.Windows.Forms.PictureBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDetailsHeader = New Infragistics.Win.Misc.UltraLabel()
        Me.lblState = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOwner = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDescription = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDocCount = New Infragistics.Win.Misc.UltraLabel()
        Me.picLampOff = New System.Windows.Forms.PictureBox()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblModified = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblType = New Infragistics.Win.Misc.UltraLabel()
        Me.picLampOn = New System.Windows.Forms.PictureBox()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel_AllDetails = New System.Windows.Forms.Panel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnCreate = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnInsertLicense = New Infragistics.Win.Misc.UltraButton()
        Me.btnGenerateLicense = New Infragistics.Win.Misc.UltraButton()
        Me.btnDisplayLicense = New Infragistics.Win.Misc.UltraButton()
        Me.pnlControl = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        CType(Me.grpKBList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceSelectedClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails.SuspendLayout()
        Me.pnlKnowledgeBases.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraExpandableGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExpandableGroupBox1.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        Me.Panel_KBDetails.SuspendLayout()
        CType(Me.picInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLampOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLampOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_AllDetails.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_KBList
        '
        resources.ApplyResources(Me.Panel_KBList, "Panel_KBList")
        Me.Panel_KBList.Name = "Panel_KBList"
        '
        'grpKBList
        '
        resources.ApplyResources(Me.grpKBList, "grpKBList")
        Me.grpKBList.Name = "grpKBList"
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom"
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left"
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right"
        '
        'TemplName
        '
        resources.ApplyResources(Me.TemplName, "TemplName")
        '
        'LicInfo
        '
        resources.ApplyResources(Me.LicInfo, "LicInfo")
        '
        'DateCreated
        '
        resources.ApplyResources(Me.DateCreated, "DateCreated")
        '
        'NumSamples
        '
        resources.ApplyResources(Me.NumSamples, "NumSamples")
        '
        'KBType
        '
        resources.ApplyResources(Me.KBType, "KBType")
        '
        'KBAlgo
        '
        resources.ApplyResources(Me.KBAlgo, "KBAlgo")
        '
        'Owner
        '
        resources.ApplyResources(Me.Owner, "Owner")
        '
        '_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top
        '
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top, "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top")
        Me._ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top.Name = "_ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top"
        '
        'uceSelectedClass
        '
        Me.uceSelectedClass.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceSelectedClass, "uceSelectedClass")
        Me.uceSelectedClass.Name = "uceSelectedClass"
        Me.uceSelectedClass.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.grpDetails.ExpandedSize = New System.Drawing.Size(200, 0)
        resources.ApplyResources(Me.grpDetails, "grpDetails")
        Me.grpDetails.Name = "grpDetails"
        '
        'UltraExpandableGroupBoxPanel1
        '
        resources.ApplyResources(Me.UltraExpandableGroupBoxPanel1, "UltraExpandableGroupBoxPanel1")
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        '
        'pnlKnowledgeBases
        '
        Me.pnlKnowledgeBases.Controls.Add(Me.UltraGroupBox1)
        Me.pnlKnowledgeBases.Controls.Add(Me.UltraExpandableGroupBox1)
        resources.ApplyResources(Me.pnlKnowledgeBases, "pnlKnowledgeBases")
        Me.pnlKnowledgeBases.Name = "pnlKnowledgeBases"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.lvKnowledgeBases)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lvKnowledgeBases
        '
        Me.lvKnowledgeBases.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvKnowledgeBases.CheckBoxes = True
        Me.lvKnowledgeBases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        resources.ApplyResources(Me.lvKnowledgeBases, "lvKnowledgeBases")
        Me.lvKnowledgeBases.FullRowSelect = True
        Me.lvKnowledgeBases.HideSelection = False
        Me.lvKnowledgeBases.MultiSelect = False
        Me.lvKnowledgeBases.Name = "lvKnowledgeBases"
        Me.lvKnowledgeBases.UseCompatibleStateImageBehavior = False
        Me.lvKnowledgeBases.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'ColumnHeader7
        '
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'UltraExpandableGroupBox1
        '
        Me.UltraExpandableGroupBox1.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        resources.ApplyResources(Me.UltraExpandableGroupBox1, "UltraExpandableGroupBox1")
        Me.UltraExpandableGroupBox1.ExpandedSize = New System.Drawing.Size(463, 155)
        Me.UltraExpandableGroupBox1.Name = "UltraExpandableGroupBox1"
        Me.UltraExpandableGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.Panel_KBDetails)
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.Panel_AllDetails)
        resources.ApplyResources(Me.UltraExpandableGroupBoxPanel2, "UltraExpandableGroupBoxPanel2")
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        '
        'Panel_KBDetails
        '
        Me.Panel_KBDetails.BackColor = System.Drawing.Color.Transparent
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel9)
        Me.Panel_KBDetails.Controls.Add(Me.lblAlgo)
        Me.Panel_KBDetails.Controls.Add(Me.picInvalid)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel4)
        Me.Panel_KBDetails.Controls.Add(Me.lblDetailsHeader)
        Me.Panel_KBDetails.Controls.Add(Me.lblState)
        Me.Panel_KBDetails.Controls.Add(Me.lblOwner)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel3)
        Me.Panel_KBDetails.Controls.Add(Me.lblDescription)
        Me.Panel_KBDetails.Controls.Add(Me.lblDocCount)
        Me.Panel_KBDetails.Controls.Add(Me.picLampOff)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel5)
        Me.Panel_KBDetails.Controls.Add(Me.lblModified)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel11)
        Me.Panel_KBDetails.Controls.Add(Me.lblType)
        Me.Panel_KBDetails.Controls.Add(Me.picLampOn)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel6)
        Me.Panel_KBDetails.Controls.Add(Me.UltraLabel7)
        resources.ApplyResources(Me.Panel_KBDetails, "Panel_KBDetails")
        Me.Panel_KBDetails.Name = "Panel_KBDetails"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel9, "UltraLabel9")
        Me.UltraLabel9.Name = "UltraLabel9"
        '
        'lblAlgo
        '
        Me.lblAlgo.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAlgo, "lblAlgo")
        Me.lblAlgo.Name = "lblAlgo"
        '
        'picInvalid
        '
        resources.ApplyResources(Me.picInvalid, "picInvalid")
        Me.picInvalid.Name = "picInvalid"
        Me.picInvalid.TabStop = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'lblDetailsHeader
        '
        Me.lblDetailsHeader.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDetailsHeader, "lblDetailsHeader")
        Me.lblDetailsHeader.Name = "lblDetailsHeader"
        '
        'lblState
        '
        Me.lblState.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblState, "lblState")
        Me.lblState.Name = "lblState"
        '
        'lblOwner
        '
        Me.lblOwner.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOwner, "lblOwner")
        Me.lblOwner.Name = "lblOwner"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDescription.Name = "lblDescription"
        '
        'lblDocCount
        '
        Me.lblDocCount.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDocCount, "lblDocCount")
        Me.lblDocCount.Name = "lblDocCount"
        '
        'picLampOff
        '
        resources.ApplyResources(Me.picLampOff, "picLampOff")
        Me.picLampOff.Name = "picLampOff"
        Me.picLampOff.TabStop = False
        '
        'UltraLabel5
        '
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel5, "UltraLabel5")
        Me.UltraLabel5.Name = "UltraLabel5"
        '
        'lblModified
        '
        Me.lblModified.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblModified, "lblModified")
        Me.lblModified.Name = "lblModified"
        '
        'UltraLabel11
        '
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel11, "UltraLabel11")
        Me.UltraLabel11.Name = "UltraLabel11"
        '
        'lblType
        '
        Me.lblType.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        '
        'picLampOn
        '
        resources.ApplyResources(Me.picLampOn, "picLampOn")
        Me.picLampOn.Name = "picLampOn"
        Me.picLampOn.TabStop = False
        '
        'UltraLabel6
        '
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'Panel_AllDetails
        '
        Me.Panel_AllDetails.BackColor = System.Drawing.Color.Transparent
        Me.Panel_AllDetails.Controls.Add(Me.UltraLabel12)
        resources.ApplyResources(Me.Panel_AllDetails, "Panel_AllDetails")
        Me.Panel_AllDetails.Name = "Panel_AllDetails"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel12, "UltraLabel12")
        Me.UltraLabel12.Name = "UltraLabel12"
        '
        'UltraGroupBox3
        '
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Controls.Add(Me.btnDelete)
        Me.UltraGroupBox3.Controls.Add(Me.btnCreate)
        Me.UltraGroupBox3.Controls.Add(Me.btnImport)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnDelete.Appearance = Appearance5
        Me.btnDelete.Name = "btnDelete"
        '
        'btnCreate
        '
        resources.ApplyResources(Me.btnCreate, "btnCreate")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnCreate.Appearance = Appearance6
        Me.btnCreate.Name = "btnCreate"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.btnImport.Appearance = Appearance7
        Me.btnImport.Name = "btnImport"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.btnInsertLicense)
        Me.UltraGroupBox2.Controls.Add(Me.btnGenerateLicense)
        Me.UltraGroupBox2.Controls.Add(Me.btnDisplayLicense)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnInsertLicense
        '
        resources.ApplyResources(Me.btnInsertLicense, "btnInsertLicense")
        Me.btnInsertLicense.Name = "btnInsertLicense"
        '
        'btnGenerateLicense
        '
        resources.ApplyResources(Me.btnGenerateLicense, "btnGenerateLicense")
        Me.btnGenerateLicense.Name = "btnGenerateLicense"
        '
        'btnDisplayLicense
        '
        resources.ApplyResources(Me.btnDisplayLicense, "btnDisplayLicense")
        Me.btnDisplayLicense.Name = "btnDisplayLicense"
        '
        'pnlControl
        '
        resources.ApplyResources(Me.pnlControl, "pnlControl")
        Me.pnlControl.Controls.Add(Me.pnlKnowledgeBases, 0, 0)
        Me.pnlControl.Controls.Add(Me.pnlButtons, 1, 0)
        Me.pnlControl.Name = "pnlControl"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.UltraGroupBox3)
        Me.pnlButtons.Controls.Add(Me.UltraGroupBox2)
        resources.ApplyResources(Me.pnlButtons, "pnlButtons")
        Me.pnlButtons.Name = "pnlButtons"
        '
        'ctlKnowledgeBase
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlControl)
        Me.Name = "ctlKnowledgeBase"
        CType(Me.grpKBList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceSelectedClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails.ResumeLayout(False)
        Me.pnlKnowledgeBases.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraExpandableGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExpandableGroupBox1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        Me.Panel_KBDetails.ResumeLayout(False)
        CType(Me.picInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLampOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLampOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_AllDetails.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpKBList As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lvKnowledeBasesPanel As System.Windows.Forms.Panel
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents TemplName As System.Windows.Forms.ColumnHeader
    Friend WithEvents LicInfo As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumSamples As System.Windows.Forms.ColumnHeader
    Friend WithEvents KBType As System.Windows.Forms.ColumnHeader
    Friend WithEvents KBAlgo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Owner As System.Windows.Forms.ColumnHeader
    Friend WithEvents _ctlKnowledgeBaseDef_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents uceSelectedClass As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpDetails As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents pnlKnowledgeBases As System.Windows.Forms.Panel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lvKnowledgeBases As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UltraExpandableGroupBox1 As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel2 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents Panel_KBDetails As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAlgo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picInvalid As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDetailsHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblState As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOwner As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDescription As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDocCount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picLampOff As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblModified As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picLampOn As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel_AllDetails As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCreate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnInsertLicense As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnGenerateLicense As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDisplayLicense As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlControl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel

End Class
