Imports Infragistics.Win.Misc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlPODatabase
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlPODatabase))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.groupPODatabase = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DB_PO_Col_Names = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label_PO_Database = New System.Windows.Forms.Label()
        Me.Label_PO_grid = New System.Windows.Forms.Label()
        Me.cmb_PO_DB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.groupPOLocator = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label_Threshold_PO_Number = New System.Windows.Forms.Label()
        Me.numThreshold_PO_Number = New System.Windows.Forms.NumericUpDown()
        Me.numConfPenalty_PO_Number = New System.Windows.Forms.NumericUpDown()
        Me.numConfReward_PO_Number = New System.Windows.Forms.NumericUpDown()
        Me.Label_ConfPenalty_PO_Number = New System.Windows.Forms.Label()
        Me.Label_ConfReward_PO_Number = New System.Windows.Forms.Label()
        Me.Label_Formatter_PO_Number = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label_FL_PO_Number = New Infragistics.Win.Misc.UltraLabel()
        Me.cmb_PO_FL = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.groupPODatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupPODatabase.SuspendLayout()
        CType(Me.DB_PO_Col_Names, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_PO_DB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupPOLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupPOLocator.SuspendLayout()
        CType(Me.numThreshold_PO_Number, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfPenalty_PO_Number, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfReward_PO_Number, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_PO_FL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupPODatabase
        '
        resources.ApplyResources(Me.groupPODatabase, "groupPODatabase")
        Me.groupPODatabase.Controls.Add(Me.DB_PO_Col_Names)
        Me.groupPODatabase.Controls.Add(Me.Label_PO_Database)
        Me.groupPODatabase.Controls.Add(Me.Label_PO_grid)
        Me.groupPODatabase.Controls.Add(Me.cmb_PO_DB)
        Me.groupPODatabase.Name = "groupPODatabase"
        Me.groupPODatabase.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'DB_PO_Col_Names
        '
        resources.ApplyResources(Me.DB_PO_Col_Names, "DB_PO_Col_Names")
        Me.DB_PO_Col_Names.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DB_PO_Col_Names.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Me.DB_PO_Col_Names.DisplayLayout.EmptyRowSettings.Style = CType(4, Infragistics.Win.UltraWinGrid.EmptyRowStyle)
        Me.DB_PO_Col_Names.DisplayLayout.MaxRowScrollRegions = 1
        Me.DB_PO_Col_Names.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.DB_PO_Col_Names.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.DB_PO_Col_Names.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.DB_PO_Col_Names.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance10.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance10.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance10.FontData.Name = resources.GetString("resource.Name")
        Appearance10.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance10.ForeColor = System.Drawing.Color.White
        Appearance10.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.DB_PO_Col_Names.DisplayLayout.Override.HeaderAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance11.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance11.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        Me.DB_PO_Col_Names.DisplayLayout.Override.RowSelectorAppearance = Appearance11
        Me.DB_PO_Col_Names.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance12.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.DB_PO_Col_Names.DisplayLayout.Override.SelectedRowAppearance = Appearance12
        Me.DB_PO_Col_Names.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_PO_Col_Names.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_PO_Col_Names.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_PO_Col_Names.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DB_PO_Col_Names.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DB_PO_Col_Names.Name = "DB_PO_Col_Names"
        Me.DB_PO_Col_Names.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.DB_PO_Col_Names.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label_PO_Database
        '
        Me.Label_PO_Database.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label_PO_Database, "Label_PO_Database")
        Me.Label_PO_Database.Name = "Label_PO_Database"
        '
        'Label_PO_grid
        '
        resources.ApplyResources(Me.Label_PO_grid, "Label_PO_grid")
        Me.Label_PO_grid.BackColor = System.Drawing.Color.Transparent
        Me.Label_PO_grid.Name = "Label_PO_grid"
        '
        'cmb_PO_DB
        '
        resources.ApplyResources(Me.cmb_PO_DB, "cmb_PO_DB")
        Me.cmb_PO_DB.DropDownListWidth = -1
        Me.cmb_PO_DB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmb_PO_DB.LimitToList = True
        Me.cmb_PO_DB.Name = "cmb_PO_DB"
        Me.cmb_PO_DB.ShowOverflowIndicator = True
        '
        'groupPOLocator
        '
        resources.ApplyResources(Me.groupPOLocator, "groupPOLocator")
        Me.groupPOLocator.Controls.Add(Me.Label_Threshold_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.numThreshold_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.numConfPenalty_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.numConfReward_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.Label_ConfPenalty_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.Label_ConfReward_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.Label_Formatter_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.cmbFormatter)
        Me.groupPOLocator.Controls.Add(Me.Label_FL_PO_Number)
        Me.groupPOLocator.Controls.Add(Me.cmb_PO_FL)
        Me.groupPOLocator.Name = "groupPOLocator"
        Me.groupPOLocator.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Label_Threshold_PO_Number
        '
        resources.ApplyResources(Me.Label_Threshold_PO_Number, "Label_Threshold_PO_Number")
        Me.Label_Threshold_PO_Number.Name = "Label_Threshold_PO_Number"
        '
        'numThreshold_PO_Number
        '
        resources.ApplyResources(Me.numThreshold_PO_Number, "numThreshold_PO_Number")
        Me.numThreshold_PO_Number.Name = "numThreshold_PO_Number"
        '
        'numConfPenalty_PO_Number
        '
        resources.ApplyResources(Me.numConfPenalty_PO_Number, "numConfPenalty_PO_Number")
        Me.numConfPenalty_PO_Number.Name = "numConfPenalty_PO_Number"
        '
        'numConfReward_PO_Number
        '
        resources.ApplyResources(Me.numConfReward_PO_Number, "numConfReward_PO_Number")
        Me.numConfReward_PO_Number.Name = "numConfReward_PO_Number"
        '
        'Label_ConfPenalty_PO_Number
        '
        resources.ApplyResources(Me.Label_ConfPenalty_PO_Number, "Label_ConfPenalty_PO_Number")
        Me.Label_ConfPenalty_PO_Number.Name = "Label_ConfPenalty_PO_Number"
        '
        'Label_ConfReward_PO_Number
        '
        resources.ApplyResources(Me.Label_ConfReward_PO_Number, "Label_ConfReward_PO_Number")
        Me.Label_ConfReward_PO_Number.Name = "Label_ConfReward_PO_Number"
        '
        'Label_Formatter_PO_Number
        '
        resources.ApplyResources(Me.Label_Formatter_PO_Number, "Label_Formatter_PO_Number")
        Me.Label_Formatter_PO_Number.Name = "Label_Formatter_PO_Number"
        '
        'cmbFormatter
        '
        Me.cmbFormatter.DropDownListWidth = -1
        Me.cmbFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmbFormatter.LimitToList = True
        resources.ApplyResources(Me.cmbFormatter, "cmbFormatter")
        Me.cmbFormatter.Name = "cmbFormatter"
        Me.cmbFormatter.ShowOverflowIndicator = True
        '
        'Label_FL_PO_Number
        '
        resources.ApplyResources(Me.Label_FL_PO_Number, "Label_FL_PO_Number")
        Me.Label_FL_PO_Number.Name = "Label_FL_PO_Number"
        '
        'cmb_PO_FL
        '
        Me.cmb_PO_FL.DropDownListWidth = -1
        Me.cmb_PO_FL.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmb_PO_FL.LimitToList = True
        resources.ApplyResources(Me.cmb_PO_FL, "cmb_PO_FL")
        Me.cmb_PO_FL.Name = "cmb_PO_FL"
        Me.cmb_PO_FL.ShowOverflowIndicator = True
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = CType(3, Infragistics.Win.ToolTipDisplayStyle)
        '
        'ctlPODatabase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.groupPODatabase)
        Me.Controls.Add(Me.groupPOLocator)
        resources.ApplyResources(Me, "$this")
        Me.Name = "ctlPODatabase"
        CType(Me.groupPODatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupPODatabase.ResumeLayout(False)
        Me.groupPODatabase.PerformLayout()
        CType(Me.DB_PO_Col_Names, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_PO_DB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupPOLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupPOLocator.ResumeLayout(False)
        Me.groupPOLocator.PerformLayout()
        CType(Me.numThreshold_PO_Number, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfPenalty_PO_Number, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfReward_PO_Number, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_PO_FL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents groupPODatabase As UltraGroupBox
    Friend WithEvents groupPOLocator As UltraGroupBox
    Friend WithEvents cmb_PO_DB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label_PO_grid As System.Windows.Forms.Label
    Friend WithEvents Label_Threshold_PO_Number As System.Windows.Forms.Label
    Friend WithEvents numThreshold_PO_Number As NumericUpDown
    Friend WithEvents numConfPenalty_PO_Number As NumericUpDown
    Friend WithEvents numConfReward_PO_Number As NumericUpDown
    Friend WithEvents Label_ConfPenalty_PO_Number As System.Windows.Forms.Label
    Friend WithEvents Label_ConfReward_PO_Number As System.Windows.Forms.Label
    Friend WithEvents Label_Formatter_PO_Number As UltraLabel
    Friend WithEvents cmbFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label_FL_PO_Number As UltraLabel
    Friend WithEvents cmb_PO_FL As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label_PO_Database As System.Windows.Forms.Label
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DB_PO_Col_Names As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
