<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlClassificationResults
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents MpsResults As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents CscResultsGraph1 As CscResultsGraph
    Friend WithEvents PanelAll As System.Windows.Forms.Panel
    Friend WithEvents txtClassName As System.Windows.Forms.TextBox
    Friend WithEvents picClassified As System.Windows.Forms.PictureBox
    Friend WithEvents lblClassifiedTo As System.Windows.Forms.Label
    Friend WithEvents picClsDefault As System.Windows.Forms.PictureBox
    Friend WithEvents picClsFinal As System.Windows.Forms.PictureBox
    Friend WithEvents picClsLocalNo As System.Windows.Forms.PictureBox
    Friend WithEvents picClsPropagatedNo As System.Windows.Forms.PictureBox
    Friend WithEvents picClsRedirection As System.Windows.Forms.PictureBox
    Friend WithEvents picClsSubtree As System.Windows.Forms.PictureBox
    Friend WithEvents picClsWeighted As System.Windows.Forms.PictureBox
    Friend WithEvents epDefault As System.Windows.Forms.ErrorProvider
    Friend WithEvents epFinal As System.Windows.Forms.ErrorProvider
    Friend WithEvents epLocalNo As System.Windows.Forms.ErrorProvider
    Friend WithEvents epPropagatedNo As System.Windows.Forms.ErrorProvider
    Friend WithEvents epRedirected As System.Windows.Forms.ErrorProvider
    Friend WithEvents epSubtree As System.Windows.Forms.ErrorProvider
    Friend WithEvents epWeighted As System.Windows.Forms.ErrorProvider
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents picText As System.Windows.Forms.PictureBox
    Friend WithEvents lblResultMessage As System.Windows.Forms.Label
    Friend WithEvents MpsResults_Panel As System.Windows.Forms.Panel
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents utmClsResults As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Panel_Frame As System.Windows.Forms.Panel
    Friend WithEvents epParentRepChildren As System.Windows.Forms.ErrorProvider
    Friend WithEvents epChildOverrulesParent As System.Windows.Forms.ErrorProvider
    Friend WithEvents picClsParentRepChildren As System.Windows.Forms.PictureBox
    Friend WithEvents picClsChildOverrulesParent As System.Windows.Forms.PictureBox
    Friend WithEvents picClsReclassify As System.Windows.Forms.PictureBox
    Friend WithEvents epReclassify As System.Windows.Forms.ErrorProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlClassificationResults))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool1")
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool1")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool2")
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ResultMessage")
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool1")
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool1")
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("TextBoxTool1")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool2")
        Dim LabelTool3 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool2")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ResultMessage")
        Me.picClassified = New System.Windows.Forms.PictureBox
        Me.txtClassName = New System.Windows.Forms.TextBox
        Me.lblResultMessage = New System.Windows.Forms.Label
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
        Me.MpsResults = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.PanelAll = New System.Windows.Forms.Panel
        Me.picText = New System.Windows.Forms.PictureBox
        Me.picImage = New System.Windows.Forms.PictureBox
        Me.picClsWeighted = New System.Windows.Forms.PictureBox
        Me.picClsSubtree = New System.Windows.Forms.PictureBox
        Me.picClsRedirection = New System.Windows.Forms.PictureBox
        Me.picClsDefault = New System.Windows.Forms.PictureBox
        Me.picClsFinal = New System.Windows.Forms.PictureBox
        Me.picClsLocalNo = New System.Windows.Forms.PictureBox
        Me.picClsPropagatedNo = New System.Windows.Forms.PictureBox
        Me.Panel_Main = New System.Windows.Forms.Panel
        Me.picClsChildOverrulesParent = New System.Windows.Forms.PictureBox
        Me.picClsParentRepChildren = New System.Windows.Forms.PictureBox
        Me.CscResultsGraph1 = New CscResultsGraph
        Me.MpsResults_Panel = New System.Windows.Forms.Panel
        Me.Panel_Frame = New System.Windows.Forms.Panel
        Me.picClsReclassify = New System.Windows.Forms.PictureBox
        Me._Panel_Main_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmClsResults = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel_Main_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel_Main_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel_Main_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.lblClassifiedTo = New System.Windows.Forms.Label
        Me.epDefault = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epFinal = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epLocalNo = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epPropagatedNo = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epRedirected = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epSubtree = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epWeighted = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epParentRepChildren = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epChildOverrulesParent = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epReclassify = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MpsResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAll.SuspendLayout()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsWeighted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsSubtree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsRedirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsLocalNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsPropagatedNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Main.SuspendLayout()
        CType(Me.picClsChildOverrulesParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClsParentRepChildren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MpsResults_Panel.SuspendLayout()
        Me.Panel_Frame.SuspendLayout()
        CType(Me.picClsReclassify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmClsResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epLocalNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epPropagatedNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epRedirected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epSubtree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epWeighted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epParentRepChildren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epChildOverrulesParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epReclassify, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picClassified
        '
        resources.ApplyResources(Me.picClassified, "picClassified")
        Me.picClassified.Name = "picClassified"
        Me.picClassified.TabStop = False
        '
        'txtClassName
        '
        Me.txtClassName.BackColor = System.Drawing.Color.White
        Me.txtClassName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtClassName, "txtClassName")
        Me.txtClassName.Name = "txtClassName"
        Me.txtClassName.ReadOnly = True
        '
        'lblResultMessage
        '
        Me.lblResultMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblResultMessage, "lblResultMessage")
        Me.lblResultMessage.Name = "lblResultMessage"
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.lblHeader.Appearance = Appearance1
        Me.lblHeader.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'MpsResults
        '
        resources.ApplyResources(Me.MpsResults, "MpsResults")
        Me.MpsResults.Name = "MpsResults"
        Me.MpsResults.OcxState = CType(resources.GetObject("MpsResults.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'PanelAll
        '
        resources.ApplyResources(Me.PanelAll, "PanelAll")
        Me.PanelAll.BackColor = System.Drawing.Color.White
        Me.PanelAll.Controls.Add(Me.picText)
        Me.PanelAll.Controls.Add(Me.picImage)
        Me.PanelAll.Controls.Add(Me.picClsWeighted)
        Me.PanelAll.Controls.Add(Me.picClsSubtree)
        Me.PanelAll.Controls.Add(Me.picClsRedirection)
        Me.PanelAll.Controls.Add(Me.picClsDefault)
        Me.PanelAll.Controls.Add(Me.picClsFinal)
        Me.PanelAll.Controls.Add(Me.picClsLocalNo)
        Me.PanelAll.Controls.Add(Me.picClsPropagatedNo)
        Me.PanelAll.Controls.Add(Me.Panel_Main)
        Me.PanelAll.Controls.Add(Me.lblResultMessage)
        Me.PanelAll.Controls.Add(Me.picClassified)
        Me.PanelAll.Controls.Add(Me.lblClassifiedTo)
        Me.PanelAll.Controls.Add(Me.txtClassName)
        Me.PanelAll.Controls.Add(Me.lblHeader)
        Me.PanelAll.Name = "PanelAll"
        '
        'picText
        '
        resources.ApplyResources(Me.picText, "picText")
        Me.picText.Name = "picText"
        Me.picText.TabStop = False
        '
        'picImage
        '
        resources.ApplyResources(Me.picImage, "picImage")
        Me.picImage.Name = "picImage"
        Me.picImage.TabStop = False
        '
        'picClsWeighted
        '
        resources.ApplyResources(Me.picClsWeighted, "picClsWeighted")
        Me.picClsWeighted.Name = "picClsWeighted"
        Me.picClsWeighted.TabStop = False
        '
        'picClsSubtree
        '
        resources.ApplyResources(Me.picClsSubtree, "picClsSubtree")
        Me.picClsSubtree.Name = "picClsSubtree"
        Me.picClsSubtree.TabStop = False
        '
        'picClsRedirection
        '
        resources.ApplyResources(Me.picClsRedirection, "picClsRedirection")
        Me.picClsRedirection.Name = "picClsRedirection"
        Me.picClsRedirection.TabStop = False
        '
        'picClsDefault
        '
        resources.ApplyResources(Me.picClsDefault, "picClsDefault")
        Me.picClsDefault.Name = "picClsDefault"
        Me.picClsDefault.TabStop = False
        '
        'picClsFinal
        '
        resources.ApplyResources(Me.picClsFinal, "picClsFinal")
        Me.picClsFinal.Name = "picClsFinal"
        Me.picClsFinal.TabStop = False
        '
        'picClsLocalNo
        '
        resources.ApplyResources(Me.picClsLocalNo, "picClsLocalNo")
        Me.picClsLocalNo.Name = "picClsLocalNo"
        Me.picClsLocalNo.TabStop = False
        '
        'picClsPropagatedNo
        '
        resources.ApplyResources(Me.picClsPropagatedNo, "picClsPropagatedNo")
        Me.picClsPropagatedNo.Name = "picClsPropagatedNo"
        Me.picClsPropagatedNo.TabStop = False
        '
        'Panel_Main
        '
        resources.ApplyResources(Me.Panel_Main, "Panel_Main")
        Me.Panel_Main.Controls.Add(Me.picClsChildOverrulesParent)
        Me.Panel_Main.Controls.Add(Me.picClsParentRepChildren)
        Me.Panel_Main.Controls.Add(Me.CscResultsGraph1)
        Me.Panel_Main.Controls.Add(Me.MpsResults_Panel)
        Me.Panel_Main.Controls.Add(Me.Panel_Frame)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Left)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Right)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Top)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Bottom)
        Me.Panel_Main.Name = "Panel_Main"
        '
        'picClsChildOverrulesParent
        '
        resources.ApplyResources(Me.picClsChildOverrulesParent, "picClsChildOverrulesParent")
        Me.picClsChildOverrulesParent.Name = "picClsChildOverrulesParent"
        Me.picClsChildOverrulesParent.TabStop = False
        '
        'picClsParentRepChildren
        '
        resources.ApplyResources(Me.picClsParentRepChildren, "picClsParentRepChildren")
        Me.picClsParentRepChildren.Name = "picClsParentRepChildren"
        Me.picClsParentRepChildren.TabStop = False
        '
        'CscResultsGraph1
        '
        resources.ApplyResources(Me.CscResultsGraph1, "CscResultsGraph1")
        Me.CscResultsGraph1.BackColor = System.Drawing.Color.White
        Me.CscResultsGraph1.ClassCount = 3
        Me.CscResultsGraph1.CscProject = Nothing
        Me.CscResultsGraph1.InvalidGraphColor = System.Drawing.Color.Empty
        Me.CscResultsGraph1.Name = "CscResultsGraph1"
        Me.CscResultsGraph1.ParentCtrl = Nothing
        Me.CscResultsGraph1.ValidGraphColor = System.Drawing.Color.Empty
        Me.CscResultsGraph1.ValidUnconfidentGraphColor = System.Drawing.Color.Empty
        '
        'MpsResults_Panel
        '
        resources.ApplyResources(Me.MpsResults_Panel, "MpsResults_Panel")
        Me.MpsResults_Panel.Controls.Add(Me.MpsResults)
        Me.MpsResults_Panel.Name = "MpsResults_Panel"
        '
        'Panel_Frame
        '
        resources.ApplyResources(Me.Panel_Frame, "Panel_Frame")
        Me.Panel_Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Frame.Controls.Add(Me.picClsReclassify)
        Me.Panel_Frame.Name = "Panel_Frame"
        '
        'picClsReclassify
        '
        resources.ApplyResources(Me.picClsReclassify, "picClsReclassify")
        Me.picClsReclassify.Name = "picClsReclassify"
        Me.picClsReclassify.TabStop = False
        '
        '_Panel_Main_Toolbars_Dock_Area_Left
        '
        Me._Panel_Main_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel_Main_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Left, "_Panel_Main_Toolbars_Dock_Area_Left")
        Me._Panel_Main_Toolbars_Dock_Area_Left.Name = "_Panel_Main_Toolbars_Dock_Area_Left"
        Me._Panel_Main_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmClsResults
        '
        'utmClsResults
        '
        Me.utmClsResults.DesignerFlags = 1
        Me.utmClsResults.DockWithinContainer = Me.Panel_Main
        Me.utmClsResults.ShowFullMenusDelay = 500
        Me.utmClsResults.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ControlContainerTool1.ControlName = "picClassified"
        resources.ApplyResources(ControlContainerTool1.SharedProps, "ControlContainerTool1.SharedProps")
        ControlContainerTool1.SharedProps.ForceApplyResources = "SharedProps"
        resources.ApplyResources(LabelTool1.SharedProps, "LabelTool1.SharedProps")
        LabelTool1.SharedProps.ForceApplyResources = "SharedProps"
        ControlContainerTool2.ControlName = "txtClassName"
        ControlContainerTool2.InstanceProps.Width = 302
        resources.ApplyResources(ControlContainerTool2.SharedProps, "ControlContainerTool2.SharedProps")
        ControlContainerTool2.SharedProps.ForceApplyResources = "SharedProps"
        ControlContainerTool4.ControlName = "lblResultMessage"
        resources.ApplyResources(ControlContainerTool4.SharedProps, "ControlContainerTool3.SharedProps")
        ControlContainerTool4.SharedProps.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, LabelTool1, ControlContainerTool2, ControlContainerTool4})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = CType(4, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        UltraToolbar1.ShowInToolbarList = False
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.utmClsResults.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        ControlContainerTool5.ControlName = "picClassified"
        ControlContainerTool5.SharedProps.ShowInCustomizer = False
        LabelTool2.SharedProps.Caption = resources.GetString("resource.Caption")
        LabelTool2.SharedProps.ShowInCustomizer = False
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.BackColor2 = System.Drawing.Color.White
        Appearance3.BackColorDisabled = System.Drawing.Color.White
        Appearance3.BackColorDisabled2 = System.Drawing.Color.White
        Appearance3.BorderColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        TextBoxTool1.EditAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BackColor2 = System.Drawing.Color.White
        Appearance4.BackColorDisabled = System.Drawing.Color.White
        Appearance4.BackColorDisabled2 = System.Drawing.Color.White
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        TextBoxTool1.SharedProps.AppearancesSmall.Appearance = Appearance4
        TextBoxTool1.SharedProps.Caption = resources.GetString("resource.Caption1")
        TextBoxTool1.SharedProps.MinWidth = 500
        TextBoxTool1.SharedProps.ShowInCustomizer = False
        TextBoxTool1.SharedProps.Width = 250
        resources.ApplyResources(TextBoxTool1, "TextBoxTool1")
        TextBoxTool1.ForceApplyResources = ""
        ControlContainerTool6.ControlName = "txtClassName"
        ControlContainerTool6.SharedProps.Caption = resources.GetString("resource.Caption2")
        ControlContainerTool6.SharedProps.ShowInCustomizer = False
        ControlContainerTool6.SharedProps.Width = 302
        LabelTool3.SharedProps.MaxWidth = 0
        LabelTool3.SharedProps.ShowInCustomizer = False
        ControlContainerTool7.ControlName = "lblResultMessage"
        ControlContainerTool7.SharedProps.Caption = resources.GetString("resource.Caption3")
        Me.utmClsResults.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool5, LabelTool2, TextBoxTool1, ControlContainerTool6, LabelTool3, ControlContainerTool7})
        '
        '_Panel_Main_Toolbars_Dock_Area_Right
        '
        Me._Panel_Main_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel_Main_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Right, "_Panel_Main_Toolbars_Dock_Area_Right")
        Me._Panel_Main_Toolbars_Dock_Area_Right.Name = "_Panel_Main_Toolbars_Dock_Area_Right"
        Me._Panel_Main_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmClsResults
        '
        '_Panel_Main_Toolbars_Dock_Area_Top
        '
        Me._Panel_Main_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel_Main_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Top, "_Panel_Main_Toolbars_Dock_Area_Top")
        Me._Panel_Main_Toolbars_Dock_Area_Top.Name = "_Panel_Main_Toolbars_Dock_Area_Top"
        Me._Panel_Main_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmClsResults
        '
        '_Panel_Main_Toolbars_Dock_Area_Bottom
        '
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Bottom, "_Panel_Main_Toolbars_Dock_Area_Bottom")
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.Name = "_Panel_Main_Toolbars_Dock_Area_Bottom"
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmClsResults
        '
        'lblClassifiedTo
        '
        resources.ApplyResources(Me.lblClassifiedTo, "lblClassifiedTo")
        Me.lblClassifiedTo.Name = "lblClassifiedTo"
        '
        'epDefault
        '
        Me.epDefault.ContainerControl = Me
        resources.ApplyResources(Me.epDefault, "epDefault")
        '
        'epFinal
        '
        Me.epFinal.ContainerControl = Me
        resources.ApplyResources(Me.epFinal, "epFinal")
        '
        'epLocalNo
        '
        Me.epLocalNo.ContainerControl = Me
        resources.ApplyResources(Me.epLocalNo, "epLocalNo")
        '
        'epPropagatedNo
        '
        Me.epPropagatedNo.ContainerControl = Me
        resources.ApplyResources(Me.epPropagatedNo, "epPropagatedNo")
        '
        'epRedirected
        '
        Me.epRedirected.ContainerControl = Me
        resources.ApplyResources(Me.epRedirected, "epRedirected")
        '
        'epSubtree
        '
        Me.epSubtree.ContainerControl = Me
        resources.ApplyResources(Me.epSubtree, "epSubtree")
        '
        'epWeighted
        '
        Me.epWeighted.ContainerControl = Me
        resources.ApplyResources(Me.epWeighted, "epWeighted")
        '
        'epParentRepChildren
        '
        Me.epParentRepChildren.ContainerControl = Me
        resources.ApplyResources(Me.epParentRepChildren, "epParentRepChildren")
        '
        'epChildOverrulesParent
        '
        Me.epChildOverrulesParent.ContainerControl = Me
        resources.ApplyResources(Me.epChildOverrulesParent, "epChildOverrulesParent")
        '
        'epReclassify
        '
        Me.epReclassify.ContainerControl = Me
        resources.ApplyResources(Me.epReclassify, "epReclassify")
        '
        'ctlClassificationResults
        '
        Me.Controls.Add(Me.PanelAll)
        Me.Name = "ctlClassificationResults"
        resources.ApplyResources(Me, "$this")
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MpsResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAll.ResumeLayout(False)
        Me.PanelAll.PerformLayout()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsWeighted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsSubtree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsRedirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsLocalNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsPropagatedNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Main.ResumeLayout(False)
        CType(Me.picClsChildOverrulesParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClsParentRepChildren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MpsResults_Panel.ResumeLayout(False)
        Me.Panel_Frame.ResumeLayout(False)
        CType(Me.picClsReclassify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmClsResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epLocalNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epPropagatedNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epRedirected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epSubtree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epWeighted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epParentRepChildren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epChildOverrulesParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epReclassify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
