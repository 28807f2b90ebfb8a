Imports Infragistics.Win.Misc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDocumentSeparation
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDocumentSeparation))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.grpDocSep = New Infragistics.Win.Misc.UltraGroupBox()
        Me.FlowLayoutPanelMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.FirstBulletPanel = New System.Windows.Forms.Panel()
        Me.rbNoDS = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanelTDS = New System.Windows.Forms.FlowLayoutPanel()
        Me.rbADS = New System.Windows.Forms.RadioButton()
        Me.cbCompatMode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TableLayoutPanelOptionsTDS = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanelClsMode = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblClsMode = New System.Windows.Forms.Label()
        Me.rbClassificationMode1 = New System.Windows.Forms.RadioButton()
        Me.rbClassificationMode2 = New System.Windows.Forms.RadioButton()
        Me.rbClassificationMode3 = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblTDSPageClassifier = New System.Windows.Forms.Label()
        Me.btnTDSCfiProps = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelTDSCfi = New Infragistics.Win.Misc.UltraButton()
        Me.PanelImportTDS = New System.Windows.Forms.Panel()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.lblModelImportPath = New System.Windows.Forms.Label()
        Me.btnBrowseForModel = New Infragistics.Win.Misc.UltraButton()
        Me.tbADSPath = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanelStandardSeparation = New System.Windows.Forms.FlowLayoutPanel()
        Me.rbDS = New System.Windows.Forms.RadioButton()
        Me.chkDocSepTwoSided = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblDocSepUnclass = New System.Windows.Forms.Label()
        Me.optDocSepUnclass = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DynamicClassifiersWarningProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.grpDocSep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDocSep.SuspendLayout()
        Me.FlowLayoutPanelMain.SuspendLayout()
        Me.FirstBulletPanel.SuspendLayout()
        Me.FlowLayoutPanelTDS.SuspendLayout()
        CType(Me.cbCompatMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelOptionsTDS.SuspendLayout()
        Me.FlowLayoutPanelClsMode.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.PanelImportTDS.SuspendLayout()
        Me.FlowLayoutPanelStandardSeparation.SuspendLayout()
        CType(Me.chkDocSepTwoSided, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDocSepUnclass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DynamicClassifiersWarningProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDocSep
        '
        resources.ApplyResources(Me.grpDocSep, "grpDocSep")
        Me.grpDocSep.Controls.Add(Me.FlowLayoutPanelMain)
        Me.grpDocSep.Name = "grpDocSep"
        Me.grpDocSep.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'FlowLayoutPanelMain
        '
        resources.ApplyResources(Me.FlowLayoutPanelMain, "FlowLayoutPanelMain")
        Me.FlowLayoutPanelMain.Controls.Add(Me.FirstBulletPanel)
        Me.FlowLayoutPanelMain.Controls.Add(Me.FlowLayoutPanelTDS)
        Me.FlowLayoutPanelMain.Controls.Add(Me.FlowLayoutPanelStandardSeparation)
        Me.FlowLayoutPanelMain.Name = "FlowLayoutPanelMain"
        '
        'FirstBulletPanel
        '
        resources.ApplyResources(Me.FirstBulletPanel, "FirstBulletPanel")
        Me.FirstBulletPanel.Controls.Add(Me.rbNoDS)
        Me.FirstBulletPanel.Name = "FirstBulletPanel"
        '
        'rbNoDS
        '
        resources.ApplyResources(Me.rbNoDS, "rbNoDS")
        Me.rbNoDS.BackColor = System.Drawing.Color.Transparent
        Me.rbNoDS.Name = "rbNoDS"
        Me.rbNoDS.TabStop = True
        Me.rbNoDS.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanelTDS
        '
        resources.ApplyResources(Me.FlowLayoutPanelTDS, "FlowLayoutPanelTDS")
        Me.FlowLayoutPanelTDS.Controls.Add(Me.rbADS)
        Me.FlowLayoutPanelTDS.Controls.Add(Me.cbCompatMode)
        Me.FlowLayoutPanelTDS.Controls.Add(Me.TableLayoutPanelOptionsTDS)
        Me.FlowLayoutPanelTDS.Controls.Add(Me.PanelImportTDS)
        Me.FlowLayoutPanelTDS.Name = "FlowLayoutPanelTDS"
        '
        'rbADS
        '
        resources.ApplyResources(Me.rbADS, "rbADS")
        Me.rbADS.BackColor = System.Drawing.Color.Transparent
        Me.rbADS.Name = "rbADS"
        Me.rbADS.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbADS, resources.GetString("rbADS.ToolTip"))
        Me.rbADS.UseVisualStyleBackColor = False
        '
        'cbCompatMode
        '
        resources.ApplyResources(Me.cbCompatMode, "cbCompatMode")
        Me.cbCompatMode.BackColor = System.Drawing.Color.Transparent
        Me.cbCompatMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.cbCompatMode.Name = "cbCompatMode"
        '
        'TableLayoutPanelOptionsTDS
        '
        resources.ApplyResources(Me.TableLayoutPanelOptionsTDS, "TableLayoutPanelOptionsTDS")
        Me.TableLayoutPanelOptionsTDS.Controls.Add(Me.FlowLayoutPanelClsMode, 0, 0)
        Me.TableLayoutPanelOptionsTDS.Controls.Add(Me.FlowLayoutPanel5, 1, 0)
        Me.TableLayoutPanelOptionsTDS.Name = "TableLayoutPanelOptionsTDS"
        '
        'FlowLayoutPanelClsMode
        '
        resources.ApplyResources(Me.FlowLayoutPanelClsMode, "FlowLayoutPanelClsMode")
        Me.FlowLayoutPanelClsMode.Controls.Add(Me.lblClsMode)
        Me.FlowLayoutPanelClsMode.Controls.Add(Me.rbClassificationMode1)
        Me.FlowLayoutPanelClsMode.Controls.Add(Me.rbClassificationMode2)
        Me.FlowLayoutPanelClsMode.Controls.Add(Me.rbClassificationMode3)
        Me.FlowLayoutPanelClsMode.Name = "FlowLayoutPanelClsMode"
        '
        'lblClsMode
        '
        resources.ApplyResources(Me.lblClsMode, "lblClsMode")
        Me.lblClsMode.BackColor = System.Drawing.Color.Transparent
        Me.lblClsMode.Name = "lblClsMode"
        '
        'rbClassificationMode1
        '
        resources.ApplyResources(Me.rbClassificationMode1, "rbClassificationMode1")
        Me.rbClassificationMode1.Name = "rbClassificationMode1"
        Me.rbClassificationMode1.TabStop = True
        Me.rbClassificationMode1.UseVisualStyleBackColor = True
        '
        'rbClassificationMode2
        '
        resources.ApplyResources(Me.rbClassificationMode2, "rbClassificationMode2")
        Me.rbClassificationMode2.Name = "rbClassificationMode2"
        Me.rbClassificationMode2.TabStop = True
        Me.rbClassificationMode2.UseVisualStyleBackColor = True
        '
        'rbClassificationMode3
        '
        resources.ApplyResources(Me.rbClassificationMode3, "rbClassificationMode3")
        Me.rbClassificationMode3.Name = "rbClassificationMode3"
        Me.rbClassificationMode3.TabStop = True
        Me.rbClassificationMode3.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.lblTDSPageClassifier)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnTDSCfiProps)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnDelTDSCfi)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'lblTDSPageClassifier
        '
        Me.lblTDSPageClassifier.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTDSPageClassifier, "lblTDSPageClassifier")
        Me.lblTDSPageClassifier.Name = "lblTDSPageClassifier"
        '
        'btnTDSCfiProps
        '
        resources.ApplyResources(Me.btnTDSCfiProps, "btnTDSCfiProps")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnTDSCfiProps.Appearance = Appearance1
        Me.btnTDSCfiProps.Name = "btnTDSCfiProps"
        '
        'btnDelTDSCfi
        '
        resources.ApplyResources(Me.btnDelTDSCfi, "btnDelTDSCfi")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnDelTDSCfi.Appearance = Appearance2
        Me.btnDelTDSCfi.Name = "btnDelTDSCfi"
        '
        'PanelImportTDS
        '
        resources.ApplyResources(Me.PanelImportTDS, "PanelImportTDS")
        Me.PanelImportTDS.Controls.Add(Me.btnImport)
        Me.PanelImportTDS.Controls.Add(Me.lblModelImportPath)
        Me.PanelImportTDS.Controls.Add(Me.btnBrowseForModel)
        Me.PanelImportTDS.Controls.Add(Me.tbADSPath)
        Me.PanelImportTDS.Name = "PanelImportTDS"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.Name = "btnImport"
        '
        'lblModelImportPath
        '
        resources.ApplyResources(Me.lblModelImportPath, "lblModelImportPath")
        Me.lblModelImportPath.BackColor = System.Drawing.Color.Transparent
        Me.lblModelImportPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblModelImportPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblModelImportPath.Name = "lblModelImportPath"
        '
        'btnBrowseForModel
        '
        resources.ApplyResources(Me.btnBrowseForModel, "btnBrowseForModel")
        Appearance3.Image = Global.Galtarix.ProjectExtension.My.Resources.FolderDirectoryOpen_256_16
        Me.btnBrowseForModel.Appearance = Appearance3
        Me.btnBrowseForModel.Name = "btnBrowseForModel"
        Me.ToolTip1.SetToolTip(Me.btnBrowseForModel, resources.GetString("btnBrowseForModel.ToolTip"))
        '
        'tbADSPath
        '
        resources.ApplyResources(Me.tbADSPath, "tbADSPath")
        Me.tbADSPath.Name = "tbADSPath"
        '
        'FlowLayoutPanelStandardSeparation
        '
        resources.ApplyResources(Me.FlowLayoutPanelStandardSeparation, "FlowLayoutPanelStandardSeparation")
        Me.FlowLayoutPanelStandardSeparation.Controls.Add(Me.rbDS)
        Me.FlowLayoutPanelStandardSeparation.Controls.Add(Me.chkDocSepTwoSided)
        Me.FlowLayoutPanelStandardSeparation.Controls.Add(Me.lblDocSepUnclass)
        Me.FlowLayoutPanelStandardSeparation.Controls.Add(Me.optDocSepUnclass)
        Me.FlowLayoutPanelStandardSeparation.Name = "FlowLayoutPanelStandardSeparation"
        '
        'rbDS
        '
        resources.ApplyResources(Me.rbDS, "rbDS")
        Me.rbDS.BackColor = System.Drawing.Color.Transparent
        Me.rbDS.Name = "rbDS"
        Me.rbDS.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbDS, resources.GetString("rbDS.ToolTip"))
        Me.rbDS.UseVisualStyleBackColor = False
        '
        'chkDocSepTwoSided
        '
        Me.chkDocSepTwoSided.BackColor = System.Drawing.Color.Transparent
        Me.chkDocSepTwoSided.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDocSepTwoSided, "chkDocSepTwoSided")
        Me.chkDocSepTwoSided.Name = "chkDocSepTwoSided"
        '
        'lblDocSepUnclass
        '
        Me.lblDocSepUnclass.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDocSepUnclass, "lblDocSepUnclass")
        Me.lblDocSepUnclass.Name = "lblDocSepUnclass"
        '
        'optDocSepUnclass
        '
        Appearance5.BackColorDisabled = System.Drawing.Color.Transparent
        Me.optDocSepUnclass.Appearance = Appearance5
        Me.optDocSepUnclass.BackColor = System.Drawing.Color.Transparent
        Me.optDocSepUnclass.BackColorInternal = System.Drawing.Color.Transparent
        Me.optDocSepUnclass.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDocSepUnclass.GlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007RadioButtonGlyphInfo
        Appearance10.BackColorDisabled = System.Drawing.Color.Transparent
        Me.optDocSepUnclass.ItemAppearance = Appearance10
        ValueListItem4.DataValue = "ValueListItem0"
        resources.ApplyResources(ValueListItem4, "ValueListItem3")
        ValueListItem4.ForceApplyResources = ""
        ValueListItem5.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem5, "ValueListItem4")
        ValueListItem5.ForceApplyResources = ""
        ValueListItem6.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem6, "ValueListItem5")
        ValueListItem6.ForceApplyResources = ""
        Me.optDocSepUnclass.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optDocSepUnclass.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optDocSepUnclass, "optDocSepUnclass")
        Me.optDocSepUnclass.Name = "optDocSepUnclass"
        Me.optDocSepUnclass.TextIndentation = 5
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'DynamicClassifiersWarningProvider
        '
        Me.DynamicClassifiersWarningProvider.ContainerControl = Me
        resources.ApplyResources(Me.DynamicClassifiersWarningProvider, "DynamicClassifiersWarningProvider")
        '
        'ctlDocumentSeparation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDocSep)
        Me.Name = "ctlDocumentSeparation"
        CType(Me.grpDocSep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDocSep.ResumeLayout(False)
        Me.grpDocSep.PerformLayout()
        Me.FlowLayoutPanelMain.ResumeLayout(False)
        Me.FlowLayoutPanelMain.PerformLayout()
        Me.FirstBulletPanel.ResumeLayout(False)
        Me.FirstBulletPanel.PerformLayout()
        Me.FlowLayoutPanelTDS.ResumeLayout(False)
        Me.FlowLayoutPanelTDS.PerformLayout()
        CType(Me.cbCompatMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelOptionsTDS.ResumeLayout(False)
        Me.TableLayoutPanelOptionsTDS.PerformLayout()
        Me.FlowLayoutPanelClsMode.ResumeLayout(False)
        Me.FlowLayoutPanelClsMode.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.PanelImportTDS.ResumeLayout(False)
        Me.PanelImportTDS.PerformLayout()
        Me.FlowLayoutPanelStandardSeparation.ResumeLayout(False)
        Me.FlowLayoutPanelStandardSeparation.PerformLayout()
        CType(Me.chkDocSepTwoSided, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDocSepUnclass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DynamicClassifiersWarningProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDocSep As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkDocSepTwoSided As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDocSepUnclass As System.Windows.Forms.Label
    Friend WithEvents optDocSepUnclass As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents rbNoDS As System.Windows.Forms.RadioButton
    Friend WithEvents rbDS As System.Windows.Forms.RadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbClassificationMode1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbClassificationMode3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbClassificationMode2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblClsMode As System.Windows.Forms.Label
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents rbADS As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrowseForModel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tbADSPath As System.Windows.Forms.TextBox
    Public WithEvents lblModelImportPath As System.Windows.Forms.Label
    Friend WithEvents cbCompatMode As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTDSPageClassifier As System.Windows.Forms.Label
    Friend WithEvents btnTDSCfiProps As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelTDSCfi As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FlowLayoutPanelMain As FlowLayoutPanel
    Friend WithEvents FirstBulletPanel As Panel
    Friend WithEvents FlowLayoutPanelClsMode As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanelTDS As FlowLayoutPanel
    Friend WithEvents TableLayoutPanelOptionsTDS As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Friend WithEvents PanelImportTDS As Panel
    Friend WithEvents FlowLayoutPanelStandardSeparation As FlowLayoutPanel
    Friend WithEvents DynamicClassifiersWarningProvider As ErrorProvider
End Class
