Partial Public Class ctlKeywords
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel_Keywords As System.Windows.Forms.Panel
    Friend WithEvents txtWeight As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNewExpression As System.Windows.Forms.Label
    Friend WithEvents txtKeyword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents trbWeight As Galtarix.Shared.TrackBar
    Friend WithEvents btnModifyKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents epWeight As System.Windows.Forms.ErrorProvider
    Friend WithEvents Tree_Keywords As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnClearKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grbKeywords As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Tree_Keywords_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnDictionaries As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ctlKeywords_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ctlKeywords_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKeywords_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKeywords_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlKeywords_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents picNoDict As System.Windows.Forms.PictureBox
    Friend WithEvents picDict As System.Windows.Forms.PictureBox
    Friend WithEvents optDict As Infragistics.Win.UltraWinEditors.UltraOptionSet

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlKeywords))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dictionary Settings")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnClearKeyword = New Infragistics.Win.Misc.UltraButton()
        Me.Panel_Keywords = New System.Windows.Forms.Panel()
        Me.txtKeyword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optDict = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.picNoDict = New System.Windows.Forms.PictureBox()
        Me.picDict = New System.Windows.Forms.PictureBox()
        Me.btnDictionaries = New Infragistics.Win.Misc.UltraButton()
        Me.txtWeight = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNewExpression = New System.Windows.Forms.Label()
        Me.trbWeight = New Galtarix.Shared.TrackBar()
        Me.Tree_Keywords = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnModifyKeyword = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteKeyword = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddKeyword = New Infragistics.Win.Misc.UltraButton()
        Me.epWeight = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grbKeywords = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Tree_Keywords_Panel = New System.Windows.Forms.Panel()
        Me.ctlKeywords_Fill_Panel = New System.Windows.Forms.Panel()
        Me._ctlKeywords_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlKeywords_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKeywords_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.Panel_Keywords.SuspendLayout()
        CType(Me.txtKeyword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree_Keywords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbKeywords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbKeywords.SuspendLayout()
        Me.Tree_Keywords_Panel.SuspendLayout()
        Me.ctlKeywords_Fill_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClearKeyword
        '
        resources.ApplyResources(Me.btnClearKeyword, "btnClearKeyword")
        Me.btnClearKeyword.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnClearKeyword.Name = "btnClearKeyword"
        '
        'Panel_Keywords
        '
        resources.ApplyResources(Me.Panel_Keywords, "Panel_Keywords")
        Me.Panel_Keywords.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel_Keywords.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Keywords.Controls.Add(Me.txtKeyword)
        Me.Panel_Keywords.Controls.Add(Me.optDict)
        Me.Panel_Keywords.Controls.Add(Me.picNoDict)
        Me.Panel_Keywords.Controls.Add(Me.picDict)
        Me.Panel_Keywords.Controls.Add(Me.btnDictionaries)
        Me.Panel_Keywords.Controls.Add(Me.txtWeight)
        Me.Panel_Keywords.Controls.Add(Me.Label2)
        Me.Panel_Keywords.Controls.Add(Me.Label1)
        Me.Panel_Keywords.Controls.Add(Me.Label3)
        Me.Panel_Keywords.Controls.Add(Me.lblNewExpression)
        Me.Panel_Keywords.Controls.Add(Me.trbWeight)
        Me.Panel_Keywords.Name = "Panel_Keywords"
        '
        'txtKeyword
        '
        resources.ApplyResources(Me.txtKeyword, "txtKeyword")
        Me.txtKeyword.Name = "txtKeyword"
        '
        'optDict
        '
        Me.optDict.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDict.ItemOrigin = New System.Drawing.Point(5, 5)
        ValueListItem1.DataValue = "Keyword"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem2.DataValue = "Dictionary"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        Me.optDict.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optDict.ItemSpacingHorizontal = 75
        resources.ApplyResources(Me.optDict, "optDict")
        Me.optDict.Name = "optDict"
        Me.optDict.TextIndentation = 2
        '
        'picNoDict
        '
        resources.ApplyResources(Me.picNoDict, "picNoDict")
        Me.picNoDict.Name = "picNoDict"
        Me.picNoDict.TabStop = False
        '
        'picDict
        '
        resources.ApplyResources(Me.picDict, "picDict")
        Me.picDict.Name = "picDict"
        Me.picDict.TabStop = False
        '
        'btnDictionaries
        '
        resources.ApplyResources(Me.btnDictionaries, "btnDictionaries")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDictionaries.Appearance = Appearance1
        Me.btnDictionaries.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnDictionaries.Name = "btnDictionaries"
        '
        'txtWeight
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        Me.txtWeight.Appearance = Appearance2
        resources.ApplyResources(Me.txtWeight, "txtWeight")
        Me.txtWeight.Name = "txtWeight"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblNewExpression
        '
        resources.ApplyResources(Me.lblNewExpression, "lblNewExpression")
        Me.lblNewExpression.Name = "lblNewExpression"
        '
        'trbWeight
        '
        resources.ApplyResources(Me.trbWeight, "trbWeight")
        Me.trbWeight.BackColor = System.Drawing.Color.Transparent
        Me.trbWeight.LargeChange = 25
        Me.trbWeight.Maximum = 100
        Me.trbWeight.Minimum = -100
        Me.trbWeight.Name = "trbWeight"
        Me.trbWeight.SmallChange = 5
        Me.trbWeight.TickFrequency = 20
        Me.trbWeight.Value = 100
        '
        'Tree_Keywords
        '
        resources.ApplyResources(Me.Tree_Keywords, "Tree_Keywords")
        Me.Tree_Keywords.Name = "Tree_Keywords"
        Me.Tree_Keywords.OcxState = CType(resources.GetObject("Tree_Keywords.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnModifyKeyword
        '
        resources.ApplyResources(Me.btnModifyKeyword, "btnModifyKeyword")
        Me.btnModifyKeyword.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnModifyKeyword.Name = "btnModifyKeyword"
        '
        'btnDeleteKeyword
        '
        resources.ApplyResources(Me.btnDeleteKeyword, "btnDeleteKeyword")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnDeleteKeyword.Appearance = Appearance3
        Me.btnDeleteKeyword.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeleteKeyword.Name = "btnDeleteKeyword"
        '
        'btnAddKeyword
        '
        Me.btnAddKeyword.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.btnAddKeyword, "btnAddKeyword")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.btnAddKeyword.Appearance = Appearance4
        Me.btnAddKeyword.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddKeyword.Name = "btnAddKeyword"
        '
        'epWeight
        '
        Me.epWeight.ContainerControl = Me
        resources.ApplyResources(Me.epWeight, "epWeight")
        '
        'grbKeywords
        '
        resources.ApplyResources(Me.grbKeywords, "grbKeywords")
        Me.grbKeywords.Controls.Add(Me.Tree_Keywords_Panel)
        Me.grbKeywords.Controls.Add(Me.btnClearKeyword)
        Me.grbKeywords.Controls.Add(Me.Panel_Keywords)
        Me.grbKeywords.Controls.Add(Me.btnAddKeyword)
        Me.grbKeywords.Controls.Add(Me.btnModifyKeyword)
        Me.grbKeywords.Controls.Add(Me.btnDeleteKeyword)
        Me.grbKeywords.Name = "grbKeywords"
        Me.grbKeywords.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Tree_Keywords_Panel
        '
        resources.ApplyResources(Me.Tree_Keywords_Panel, "Tree_Keywords_Panel")
        Me.Tree_Keywords_Panel.Controls.Add(Me.Tree_Keywords)
        Me.Tree_Keywords_Panel.Name = "Tree_Keywords_Panel"
        '
        'ctlKeywords_Fill_Panel
        '
        Me.ctlKeywords_Fill_Panel.Controls.Add(Me.grbKeywords)
        Me.ctlKeywords_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ctlKeywords_Fill_Panel, "ctlKeywords_Fill_Panel")
        Me.ctlKeywords_Fill_Panel.Name = "ctlKeywords_Fill_Panel"
        '
        '_ctlKeywords_Toolbars_Dock_Area_Left
        '
        Me._ctlKeywords_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKeywords_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKeywords_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlKeywords_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKeywords_Toolbars_Dock_Area_Left, "_ctlKeywords_Toolbars_Dock_Area_Left")
        Me._ctlKeywords_Toolbars_Dock_Area_Left.Name = "_ctlKeywords_Toolbars_Dock_Area_Left"
        Me._ctlKeywords_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        PopupMenuTool2.SharedProps.Caption = resources.GetString("resource.Caption")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool2.SharedProps.Caption = resources.GetString("resource.Caption1")
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, ButtonTool2})
        '
        '_ctlKeywords_Toolbars_Dock_Area_Right
        '
        Me._ctlKeywords_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKeywords_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKeywords_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlKeywords_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKeywords_Toolbars_Dock_Area_Right, "_ctlKeywords_Toolbars_Dock_Area_Right")
        Me._ctlKeywords_Toolbars_Dock_Area_Right.Name = "_ctlKeywords_Toolbars_Dock_Area_Right"
        Me._ctlKeywords_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlKeywords_Toolbars_Dock_Area_Top
        '
        Me._ctlKeywords_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKeywords_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKeywords_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlKeywords_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKeywords_Toolbars_Dock_Area_Top, "_ctlKeywords_Toolbars_Dock_Area_Top")
        Me._ctlKeywords_Toolbars_Dock_Area_Top.Name = "_ctlKeywords_Toolbars_Dock_Area_Top"
        Me._ctlKeywords_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlKeywords_Toolbars_Dock_Area_Bottom
        '
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlKeywords_Toolbars_Dock_Area_Bottom, "_ctlKeywords_Toolbars_Dock_Area_Bottom")
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.Name = "_ctlKeywords_Toolbars_Dock_Area_Bottom"
        Me._ctlKeywords_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ctlKeywords
        '
        Me.Controls.Add(Me.ctlKeywords_Fill_Panel)
        Me.Controls.Add(Me._ctlKeywords_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlKeywords_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlKeywords_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlKeywords_Toolbars_Dock_Area_Bottom)
        Me.Name = "ctlKeywords"
        resources.ApplyResources(Me, "$this")
        Me.Panel_Keywords.ResumeLayout(False)
        Me.Panel_Keywords.PerformLayout()
        CType(Me.txtKeyword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree_Keywords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbKeywords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbKeywords.ResumeLayout(False)
        Me.Tree_Keywords_Panel.ResumeLayout(False)
        Me.ctlKeywords_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
