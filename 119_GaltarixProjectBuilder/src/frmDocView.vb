' Lays out a document viewer window: a toolbar, a read-only class-name header, a text box and an
' initially hidden image viewer that fill the same panel, and a three-panel status bar.
Option Strict Off
Option Explicit On 

Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Memphis.Viewer
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Locator
Imports Galtarix.Transformation.Licensing
Imports Galtarix.Mailroom.Oem

Partial Public Class frmDocView
	Inherits Form
    Implements Galtarix.Locator.IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The controls exist only after InitializeComponent runs, so any setup added here must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocView))
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewSet")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show Text", "ViewSet")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ShowImagePopupMenu")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fit To Width")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Left")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Right")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyCurrentDocument")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractCurrentDocument")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessCurrentDocument")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show Text", "ViewSet")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupTextWindow")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelection")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyLines")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyParagraphs")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelection")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyLines")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyParagraphs")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Highlight Fields", "")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyCurrentDocument")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractCurrentDocument")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessCurrentDocument")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fit To Width")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Left")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Right")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageColor", "ViewSet")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ShowImagePopupMenu")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageColor", "ViewSet")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageBW", "ViewSet")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageBW", "ViewSet")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.frmDocView_Fill_Panel = New System.Windows.Forms.Panel()
        Me.grpBoxClassifiedTo = New System.Windows.Forms.GroupBox()
        Me.picSelection = New System.Windows.Forms.PictureBox()
        Me.picTrainSet = New System.Windows.Forms.PictureBox()
        Me.picTestFolder = New System.Windows.Forms.PictureBox()
        Me.picClassified = New System.Windows.Forms.PictureBox()
        Me.txtClassName = New System.Windows.Forms.TextBox()
        Me.lblClassifiedTo = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me._frmDocView_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmDocView_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDocView_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDocView_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frmDocView_Fill_Panel.SuspendLayout
        Me.grpBoxClassifiedTo.SuspendLayout
        CType(Me.picSelection,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.picTrainSet,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.picTestFolder,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.picClassified,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel1.SuspendLayout
        CType(Me.MpsViewer1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.UltraToolbarsManager1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.StatusBarPanel1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.StatusBarPanel2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.StatusBarPanel3,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AllowDrop = true
        Me.RichTextBox1.AutoWordSelection = true
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UltraToolbarsManager1.SetContextMenuUltra(Me.RichTextBox1, "PopupTextWindow")
        Me.RichTextBox1.DetectUrls = false
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(434, 364)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        'frmDocView_Fill_Panel
        '
        Me.frmDocView_Fill_Panel.Controls.Add(Me.grpBoxClassifiedTo)
        Me.frmDocView_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmDocView_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmDocView_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmDocView_Fill_Panel.Location = New System.Drawing.Point(0, 32)
        Me.frmDocView_Fill_Panel.Name = "frmDocView_Fill_Panel"
        Me.frmDocView_Fill_Panel.Size = New System.Drawing.Size(434, 392)
        Me.frmDocView_Fill_Panel.TabIndex = 0
        '
        'grpBoxClassifiedTo
        '
        Me.grpBoxClassifiedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picSelection)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picTrainSet)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picTestFolder)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picClassified)
        Me.grpBoxClassifiedTo.Controls.Add(Me.txtClassName)
        Me.grpBoxClassifiedTo.Controls.Add(Me.lblClassifiedTo)
        Me.grpBoxClassifiedTo.Location = New System.Drawing.Point(0, -4)
        Me.grpBoxClassifiedTo.Name = "grpBoxClassifiedTo"
        Me.grpBoxClassifiedTo.Size = New System.Drawing.Size(434, 32)
        Me.grpBoxClassifiedTo.TabIndex = 7
        Me.grpBoxClassifiedTo.TabStop = false
        '
        'picSelection
        '
        Me.picSelection.Image = CType(resources.GetObject("picSelection.Image"),System.Drawing.Image)
        Me.picSelection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSelection.Location = New System.Drawing.Point(360, 16)
        Me.picSelection.Name = "picSelection"
        Me.picSelection.Size = New System.Drawing.Size(16, 16)
        Me.picSelection.TabIndex = 9
        Me.picSelection.TabStop = false
        Me.picSelection.Visible = false
        '
        'picTrainSet
        '
        Me.picTrainSet.Image = CType(resources.GetObject("picTrainSet.Image"),System.Drawing.Image)
        Me.picTrainSet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picTrainSet.Location = New System.Drawing.Point(336, 16)
        Me.picTrainSet.Name = "picTrainSet"
        Me.picTrainSet.Size = New System.Drawing.Size(24, 16)
        Me.picTrainSet.TabIndex = 8
        Me.picTrainSet.TabStop = false
        Me.picTrainSet.Visible = false
        '
        'picTestFolder
        '
        Me.picTestFolder.Image = CType(resources.GetObject("picTestFolder.Image"),System.Drawing.Image)
        Me.picTestFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picTestFolder.Location = New System.Drawing.Point(312, 16)
        Me.picTestFolder.Name = "picTestFolder"
        Me.picTestFolder.Size = New System.Drawing.Size(16, 16)
        Me.picTestFolder.TabIndex = 7
        Me.picTestFolder.TabStop = false
        Me.picTestFolder.Visible = false
        '
        'picClassified
        '
        Me.picClassified.Image = CType(My.Resources.ProjectTreeClass,System.Drawing.Image)
        Me.picClassified.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picClassified.Location = New System.Drawing.Point(4, 8)
        Me.picClassified.Name = "picClassified"
        Me.picClassified.Size = New System.Drawing.Size(16, 16)
        Me.picClassified.TabIndex = 4
        Me.picClassified.TabStop = false
        '
        'txtClassName
        '
        Me.txtClassName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtClassName.BackColor = System.Drawing.Color.White
        Me.txtClassName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClassName.Location = New System.Drawing.Point(147, 8)
        Me.txtClassName.Name = "txtClassName"
        Me.txtClassName.ReadOnly = true
        Me.txtClassName.Size = New System.Drawing.Size(279, 20)
        Me.txtClassName.TabIndex = 5
        Me.txtClassName.Text = "< not classified >"
        '
        'lblClassifiedTo
        '
        Me.lblClassifiedTo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblClassifiedTo.Location = New System.Drawing.Point(24, 12)
        Me.lblClassifiedTo.Name = "lblClassifiedTo"
        Me.lblClassifiedTo.Size = New System.Drawing.Size(117, 17)
        Me.lblClassifiedTo.TabIndex = 6
        Me.lblClassifiedTo.Text = "Klassifiziert als:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.MpsViewer1)
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 364)
        Me.Panel1.TabIndex = 8
        '
        'MpsViewer1
        '
        Me.MpsViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MpsViewer1.Enabled = true
        Me.MpsViewer1.Location = New System.Drawing.Point(0, 0)
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.MpsViewer1.OcxState = CType(resources.GetObject("MpsViewer1.OcxState"),System.Windows.Forms.AxHost.State)
        Me.MpsViewer1.RightToLeft = false
        Me.MpsViewer1.Size = New System.Drawing.Size(434, 364)
        Me.MpsViewer1.TabIndex = 1
        Me.MpsViewer1.Visible = false
        '
        '_frmDocView_Toolbars_Dock_Area_Left
        '
        Me._frmDocView_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
        Me._frmDocView_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDocView_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 32)
        Me._frmDocView_Toolbars_Dock_Area_Left.Name = "_frmDocView_Toolbars_Dock_Area_Left"
        Me._frmDocView_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 392)
        Me._frmDocView_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet2.AllowAllUp = false
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet2)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        StateButtonTool7.Checked = true
        StateButtonTool7.InstanceProps.IsFirstInGroup = true
        ButtonTool1.InstanceProps.IsFirstInGroup = true
        ButtonTool3.InstanceProps.IsFirstInGroup = true
        ButtonTool5.InstanceProps.IsFirstInGroup = true
        ButtonTool9.InstanceProps.IsFirstInGroup = true
        ButtonTool12.InstanceProps.IsFirstInGroup = true
        ButtonTool15.InstanceProps.IsFirstInGroup = true
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool7, PopupMenuTool1, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = CType(9, Infragistics.Win.UIElementBorderStyle)
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = CType(1, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        UltraToolbar1.Settings.ToolDisplayStyle = CType(5, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        UltraToolbar1.Text = "Standard"
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"),Object)
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool16.SharedPropsInternal.Caption = "Next Page"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"),Object)
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool17.SharedPropsInternal.Caption = "Prev. Page"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"),Object)
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = My.Resources.DocumentNext16
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool18.SharedPropsInternal.Caption = "Next Document"
        ButtonTool18.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F12
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"),Object)
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = My.Resources.DocumentPrevious16
        ButtonTool19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool19.SharedPropsInternal.Caption = "Prev. Document"
        ButtonTool19.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F11
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"),Object)
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"),Object)
        ButtonTool20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool20.SharedPropsInternal.Caption = "ZoomIn"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"),Object)
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"),Object)
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool21.SharedPropsInternal.Caption = "ZoomOut"
        StateButtonTool1.Checked = true
        StateButtonTool1.OptionSetKey = "ViewSet"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"),Object)
        StateButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"),Object)
        StateButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        StateButtonTool1.SharedPropsInternal.Caption = "Show Text"
        StateButtonTool1.SharedPropsInternal.Category = "dummy"
        PopupMenuTool3.SharedPropsInternal.Caption = "TextWindow"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool31, ButtonTool32, ButtonTool33})
        Appearance13.Image = My.Resources.TestClassify16
        ButtonTool34.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool34.SharedPropsInternal.Caption = "Classify Selection"
        ButtonTool35.SharedPropsInternal.Caption = "Classify Lines"
        ButtonTool36.SharedPropsInternal.Caption = "Classify Paragraphs"
        ButtonTool36.SharedPropsInternal.Visible = false
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"),Object)
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool22.SharedPropsInternal.Caption = "Best Fit"
        StateButtonTool4.Checked = true
        StateButtonTool4.SharedPropsInternal.Caption = "Highlight Fields"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"),Object)
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool23.SharedPropsInternal.Caption = "Save"
        Appearance17.Image = My.Resources.TestClassify161
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool24.SharedPropsInternal.Caption = "Classify Current Document"
        ButtonTool24.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F5
        Appearance18.Image = My.Resources.TestExtract16
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool25.SharedPropsInternal.Caption = "Extract Current Document"
        ButtonTool25.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F6
        Appearance19.Image = My.Resources.TestProcess16
        ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool26.SharedPropsInternal.Caption = "Process Current Document"
        ButtonTool26.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F7
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"),Object)
        ButtonTool27.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool27.SharedPropsInternal.Caption = "Help"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"),Object)
        ButtonTool28.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool28.SharedPropsInternal.Caption = "Fit To Width"
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"),Object)
        ButtonTool29.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        ButtonTool29.SharedPropsInternal.Caption = "Rotate Left"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"),Object)
        ButtonTool30.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        ButtonTool30.SharedPropsInternal.Caption = "Rotate Right"
        StateButtonTool6.OptionSetKey = "ViewSet"
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"),Object)
        StateButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance34
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"),Object)
        StateButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        StateButtonTool6.SharedPropsInternal.Caption = "ShowImageColor"
        StateButtonTool6.SharedPropsInternal.Category = "dummy"
        PopupMenuTool2.DropDownArrowStyle = CType(4, Infragistics.Win.UltraWinToolbars.DropDownArrowStyle)
        Appearance24.Image = My.Resources.PageWithImage_256_16
        PopupMenuTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        PopupMenuTool2.SharedPropsInternal.Caption = "ShowImagePopupMenu"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool5, StateButtonTool2})
        StateButtonTool3.OptionSetKey = "ViewSet"
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"),Object)
        StateButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        StateButtonTool3.SharedPropsInternal.Caption = "ShowImageBW"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, StateButtonTool1, PopupMenuTool3, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool22, StateButtonTool4, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, StateButtonTool6, PopupMenuTool2, StateButtonTool3})
        '
        '_frmDocView_Toolbars_Dock_Area_Right
        '
        Me._frmDocView_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
        Me._frmDocView_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDocView_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(434, 32)
        Me._frmDocView_Toolbars_Dock_Area_Right.Name = "_frmDocView_Toolbars_Dock_Area_Right"
        Me._frmDocView_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 392)
        Me._frmDocView_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Top
        '
        Me._frmDocView_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
        Me._frmDocView_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDocView_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmDocView_Toolbars_Dock_Area_Top.Name = "_frmDocView_Toolbars_Dock_Area_Top"
        Me._frmDocView_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(434, 32)
        Me._frmDocView_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Bottom
        '
        Me._frmDocView_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
        Me._frmDocView_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 424)
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Name = "_frmDocView_Toolbars_Dock_Area_Bottom"
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(434, 0)
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 100
        '
        'StatusBar1
        '
        Me.StatusBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusBar1.Location = New System.Drawing.Point(0, 424)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = true
        Me.StatusBar1.Size = New System.Drawing.Size(434, 22)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 217
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        '
        'ToolTip2
        '
        Me.ToolTip2.AutomaticDelay = 100
        Me.ToolTip2.AutoPopDelay = 20000
        Me.ToolTip2.InitialDelay = 100
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ShowAlways = true
        '
        'frmDocView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(434, 446)
        Me.Controls.Add(Me.frmDocView_Fill_Panel)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MinimizeBox = false
        Me.MinimumSize = New System.Drawing.Size(442, 480)
        Me.Name = "frmDocView"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Document Viewer"
        Me.frmDocView_Fill_Panel.ResumeLayout(false)
        Me.grpBoxClassifiedTo.ResumeLayout(false)
        Me.grpBoxClassifiedTo.PerformLayout
        CType(Me.picSelection,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.picTrainSet,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.picTestFolder,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.picClassified,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        CType(Me.MpsViewer1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.UltraToolbarsManager1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.StatusBarPanel1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.StatusBarPanel2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.StatusBarPanel3,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub


#End Region

End Class
