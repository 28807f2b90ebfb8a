<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDocumentReviewRules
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
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance22 As Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance24 As Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim Appearance25 As Infragistics.Win.Appearance
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDocumentReviewRules))
        Dim Appearance1 As Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        UltraGridBand1 = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        UltraToolbar1 = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        PopupMenuTool2 = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxDocReviewRules")
        UltraToolbar2 = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ValRuleToolbar")
        ButtonTool1 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocReviewRule")
        ButtonTool3 = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocReviewRule")
        ButtonTool4 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        ButtonTool9 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocReviewRule")
        Appearance22 = New Infragistics.Win.Appearance
        ButtonTool11 = New Infragistics.Win.UltraWinToolbars.ButtonTool("RenameDocReviewRule")
        ButtonTool12 = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocReviewRule")
        Appearance24 = New Infragistics.Win.Appearance
        ButtonTool13 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Appearance25 = New Infragistics.Win.Appearance
        PopupMenuTool4 = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxDocReviewRules")
        ButtonTool2 = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocReviewRule")
        ButtonTool5 = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocReviewRule")
        ButtonTool6 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        ButtonTool23 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activate")
        ButtonTool24 = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deactivate")
        Appearance1 = New Infragistics.Win.Appearance
        Me.PanelBG = New System.Windows.Forms.Panel
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.DocReviewRulesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me._PanelBG_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmDocReviewRules = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._PanelBG_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelBG_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelBG_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
        Me.PanelBG.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        CType(Me.DocReviewRulesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmDocReviewRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBG
        '
        resources.ApplyResources(Me.PanelBG, "PanelBG")
        Me.PanelBG.Controls.Add(Me.PanelMain)
        Me.PanelBG.Controls.Add(Me._PanelBG_Toolbars_Dock_Area_Left)
        Me.PanelBG.Controls.Add(Me._PanelBG_Toolbars_Dock_Area_Right)
        Me.PanelBG.Controls.Add(Me._PanelBG_Toolbars_Dock_Area_Bottom)
        Me.PanelBG.Controls.Add(Me._PanelBG_Toolbars_Dock_Area_Top)
        Me.PanelBG.Name = "PanelBG"
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.DocReviewRulesGrid)
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Name = "PanelMain"
        '
        'DocReviewRulesGrid
        '
        Me.utmDocReviewRules.SetContextMenuUltra(Me.DocReviewRulesGrid, "CtxDocReviewRules")
        Appearance2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.DocReviewRulesGrid.DisplayLayout.Appearance = Appearance2
        Me.DocReviewRulesGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.DocReviewRulesGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DocReviewRulesGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.DocReviewRulesGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.DocReviewRulesGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.DocReviewRulesGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DocReviewRulesGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.DocReviewRulesGrid.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.DocReviewRulesGrid.DisplayLayout.Override.HeaderAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.DocReviewRulesGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance5
        Me.DocReviewRulesGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DocReviewRulesGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.DocReviewRulesGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance6
        Me.DocReviewRulesGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DocReviewRulesGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DocReviewRulesGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DocReviewRulesGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DocReviewRulesGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        resources.ApplyResources(Me.DocReviewRulesGrid, "DocReviewRulesGrid")
        Me.DocReviewRulesGrid.Name = "DocReviewRulesGrid"
        Me.DocReviewRulesGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.DocReviewRulesGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_PanelBG_Toolbars_Dock_Area_Left
        '
        Me._PanelBG_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelBG_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelBG_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelBG_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelBG_Toolbars_Dock_Area_Left, "_PanelBG_Toolbars_Dock_Area_Left")
        Me._PanelBG_Toolbars_Dock_Area_Left.Name = "_PanelBG_Toolbars_Dock_Area_Left"
        Me._PanelBG_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmDocReviewRules
        '
        'utmDocReviewRules
        '
        Me.utmDocReviewRules.DesignerFlags = 1
        Me.utmDocReviewRules.DockWithinContainer = Me.PanelBG
        Me.utmDocReviewRules.ShowFullMenusDelay = 500
        Me.utmDocReviewRules.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 1
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2})
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool3, ButtonTool4})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        UltraToolbar2.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Me.utmDocReviewRules.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance22.Image = resources.GetObject("Appearance22.Image")
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool9.SharedPropsInternal, "ButtonTool9.SharedPropsInternal")
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool11.SharedPropsInternal, "ButtonTool11.SharedPropsInternal")
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance24.Image = resources.GetObject("Appearance24.Image")
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance25.Image = resources.GetObject("Appearance25.Image")
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        resources.ApplyResources(Appearance25, "Appearance25")
        Appearance25.ForceApplyResources = "FontData|"
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        resources.ApplyResources(ButtonTool13.SharedPropsInternal, "ButtonTool13.SharedPropsInternal")
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool4.SharedPropsInternal, "PopupMenuTool4.SharedPropsInternal")
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool5, ButtonTool6})
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool23.SharedPropsInternal, "ButtonTool23.SharedPropsInternal")
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
        ButtonTool23.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(ButtonTool24.SharedPropsInternal, "ButtonTool24.SharedPropsInternal")
        resources.ApplyResources(ButtonTool24.SharedProps, "ButtonTool24.SharedProps")
        ButtonTool24.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Me.utmDocReviewRules.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool11, ButtonTool12, ButtonTool13, PopupMenuTool4, ButtonTool23, ButtonTool24})
        '
        '_PanelBG_Toolbars_Dock_Area_Right
        '
        Me._PanelBG_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelBG_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelBG_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelBG_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelBG_Toolbars_Dock_Area_Right, "_PanelBG_Toolbars_Dock_Area_Right")
        Me._PanelBG_Toolbars_Dock_Area_Right.Name = "_PanelBG_Toolbars_Dock_Area_Right"
        Me._PanelBG_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmDocReviewRules
        '
        '_PanelBG_Toolbars_Dock_Area_Top
        '
        Me._PanelBG_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelBG_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelBG_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._PanelBG_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelBG_Toolbars_Dock_Area_Top, "_PanelBG_Toolbars_Dock_Area_Top")
        Me._PanelBG_Toolbars_Dock_Area_Top.Name = "_PanelBG_Toolbars_Dock_Area_Top"
        Me._PanelBG_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmDocReviewRules
        '
        '_PanelBG_Toolbars_Dock_Area_Bottom
        '
        Me._PanelBG_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelBG_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelBG_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelBG_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelBG_Toolbars_Dock_Area_Bottom, "_PanelBG_Toolbars_Dock_Area_Bottom")
        Me._PanelBG_Toolbars_Dock_Area_Bottom.Name = "_PanelBG_Toolbars_Dock_Area_Bottom"
        Me._PanelBG_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmDocReviewRules
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "FontData|"
        Me.lblHeader.Appearance = Appearance1
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'ctlDocumentReviewRules
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelBG)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "ctlDocumentReviewRules"
        Me.PanelBG.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        CType(Me.DocReviewRulesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmDocReviewRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBG As System.Windows.Forms.Panel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents utmDocReviewRules As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _PanelBG_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelBG_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelBG_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelBG_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents DocReviewRulesGrid As Infragistics.Win.UltraWinGrid.UltraGrid

End Class
