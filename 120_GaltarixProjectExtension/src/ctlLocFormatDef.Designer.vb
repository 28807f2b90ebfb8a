<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLocFormatDef
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClearRegExp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Tree_RegExps_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnModifyRegExp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteRegExp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddRegExp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Tree_RegExps As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents Panel_Format As System.Windows.Forms.Panel
    Friend WithEvents txtIgnoreChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblIgnoreChars As System.Windows.Forms.Label
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnTemplates As Infragistics.Win.Misc.UltraButton
    Friend WithEvents picNoDict As System.Windows.Forms.PictureBox
    Friend WithEvents picNo As System.Windows.Forms.PictureBox
    Friend WithEvents picYes As System.Windows.Forms.PictureBox
    Friend WithEvents picModify As System.Windows.Forms.PictureBox
    Friend WithEvents picAdd As System.Windows.Forms.PictureBox
    Friend WithEvents picRegExp As System.Windows.Forms.PictureBox
    Friend WithEvents picChecked As System.Windows.Forms.PictureBox
    Friend WithEvents picUnchecked As System.Windows.Forms.PictureBox
    Friend WithEvents picDict As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRegExp As System.Windows.Forms.RichTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UltraTextEditor1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkIgnoreBlanks As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIgnoreCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grbFormat As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents picMatch As System.Windows.Forms.PictureBox
    Friend WithEvents chkAllowEmptyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtErrorDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocFormatDef))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Toolbar")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplates")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplates")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Numbers")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Characters")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Numbers")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Number")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional number")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("One or more numbers")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("n numbers")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Between m and n numbers")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Characters")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any single character")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional character")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character one or more times")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character n times")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character between m and n times")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Number")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("One or more numbers")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Between m and n numbers")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any single character")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character n times")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character between m and n times")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character one or more times")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("n numbers")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional character")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional number")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Me.Tree_RegExps_Panel = New System.Windows.Forms.Panel
        Me.Tree_RegExps = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnDeleteRegExp = New Infragistics.Win.Misc.UltraButton
        Me.btnAddRegExp = New Infragistics.Win.Misc.UltraButton
        Me.btnClearRegExp = New Infragistics.Win.Misc.UltraButton
        Me.btnModifyRegExp = New Infragistics.Win.Misc.UltraButton
        Me.Panel_Format = New System.Windows.Forms.Panel
        Me.btnLocalizations = New Infragistics.Win.Misc.UltraButton
        Me.chkHighPerformance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtErrorDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.picMatch = New System.Windows.Forms.PictureBox
        Me.txtIgnoreChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblIgnoreChars = New System.Windows.Forms.Label
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnTemplates = New Infragistics.Win.Misc.UltraButton
        Me.picNoDict = New System.Windows.Forms.PictureBox
        Me.picNo = New System.Windows.Forms.PictureBox
        Me.picYes = New System.Windows.Forms.PictureBox
        Me.picModify = New System.Windows.Forms.PictureBox
        Me.picAdd = New System.Windows.Forms.PictureBox
        Me.picRegExp = New System.Windows.Forms.PictureBox
        Me.picChecked = New System.Windows.Forms.PictureBox
        Me.picUnchecked = New System.Windows.Forms.PictureBox
        Me.picDict = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtRegExp = New System.Windows.Forms.RichTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.UltraTextEditor1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkIgnoreBlanks = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIgnoreCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grbFormat = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkAllowEmptyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.Tree_RegExps_Panel.SuspendLayout()
        CType(Me.Tree_RegExps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Format.SuspendLayout()
        CType(Me.txtErrorDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIgnoreChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picYes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picModify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRegExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbFormat.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tree_RegExps_Panel
        '
        resources.ApplyResources(Me.Tree_RegExps_Panel, "Tree_RegExps_Panel")
        Me.Tree_RegExps_Panel.Controls.Add(Me.Tree_RegExps)
        Me.Tree_RegExps_Panel.Name = "Tree_RegExps_Panel"
        '
        'Tree_RegExps
        '
        resources.ApplyResources(Me.Tree_RegExps, "Tree_RegExps")
        Me.Tree_RegExps.Name = "Tree_RegExps"
        Me.Tree_RegExps.OcxState = CType(resources.GetObject("Tree_RegExps.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnDeleteRegExp
        '
        resources.ApplyResources(Me.btnDeleteRegExp, "btnDeleteRegExp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnDeleteRegExp.Appearance = Appearance1
        Me.btnDeleteRegExp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeleteRegExp.Name = "btnDeleteRegExp"
        '
        'btnAddRegExp
        '
        Me.btnAddRegExp.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.btnAddRegExp, "btnAddRegExp")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnAddRegExp.Appearance = Appearance2
        Me.btnAddRegExp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddRegExp.Name = "btnAddRegExp"
        '
        'btnClearRegExp
        '
        resources.ApplyResources(Me.btnClearRegExp, "btnClearRegExp")
        Me.btnClearRegExp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnClearRegExp.Name = "btnClearRegExp"
        '
        'btnModifyRegExp
        '
        resources.ApplyResources(Me.btnModifyRegExp, "btnModifyRegExp")
        Me.btnModifyRegExp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnModifyRegExp.Name = "btnModifyRegExp"
        '
        'Panel_Format
        '
        resources.ApplyResources(Me.Panel_Format, "Panel_Format")
        Me.Panel_Format.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel_Format.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Format.Controls.Add(Me.btnLocalizations)
        Me.Panel_Format.Controls.Add(Me.chkHighPerformance)
        Me.Panel_Format.Controls.Add(Me.txtErrorDescription)
        Me.Panel_Format.Controls.Add(Me.Label2)
        Me.Panel_Format.Controls.Add(Me.picMatch)
        Me.Panel_Format.Controls.Add(Me.txtIgnoreChars)
        Me.Panel_Format.Controls.Add(Me.lblIgnoreChars)
        Me.Panel_Format.Controls.Add(Me.txtDescription)
        Me.Panel_Format.Controls.Add(Me.btnTemplates)
        Me.Panel_Format.Controls.Add(Me.picNoDict)
        Me.Panel_Format.Controls.Add(Me.picNo)
        Me.Panel_Format.Controls.Add(Me.picYes)
        Me.Panel_Format.Controls.Add(Me.picModify)
        Me.Panel_Format.Controls.Add(Me.picAdd)
        Me.Panel_Format.Controls.Add(Me.picRegExp)
        Me.Panel_Format.Controls.Add(Me.picChecked)
        Me.Panel_Format.Controls.Add(Me.picUnchecked)
        Me.Panel_Format.Controls.Add(Me.picDict)
        Me.Panel_Format.Controls.Add(Me.Label7)
        Me.Panel_Format.Controls.Add(Me.txtRegExp)
        Me.Panel_Format.Controls.Add(Me.Label8)
        Me.Panel_Format.Controls.Add(Me.UltraTextEditor1)
        Me.Panel_Format.Controls.Add(Me.chkIgnoreBlanks)
        Me.Panel_Format.Controls.Add(Me.chkIgnoreCase)
        Me.Panel_Format.Name = "Panel_Format"
        '
        'btnLocalizations
        '
        Appearance12.Image = Galtarix.ProjectExtension.My.Resources.Resources.Localization
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnLocalizations.Appearance = Appearance12
        Me.btnLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnLocalizations, "btnLocalizations")
        Me.btnLocalizations.Name = "btnLocalizations"
        '
        'chkHighPerformance
        '
        resources.ApplyResources(Me.chkHighPerformance, "chkHighPerformance")
        Me.chkHighPerformance.Name = "chkHighPerformance"
        '
        'txtErrorDescription
        '
        resources.ApplyResources(Me.txtErrorDescription, "txtErrorDescription")
        Me.txtErrorDescription.Name = "txtErrorDescription"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'picMatch
        '
        resources.ApplyResources(Me.picMatch, "picMatch")
        Me.picMatch.Name = "picMatch"
        Me.picMatch.TabStop = False
        '
        'txtIgnoreChars
        '
        resources.ApplyResources(Me.txtIgnoreChars, "txtIgnoreChars")
        Me.txtIgnoreChars.Name = "txtIgnoreChars"
        '
        'lblIgnoreChars
        '
        resources.ApplyResources(Me.lblIgnoreChars, "lblIgnoreChars")
        Me.lblIgnoreChars.Name = "lblIgnoreChars"
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        '
        'btnTemplates
        '
        resources.ApplyResources(Me.btnTemplates, "btnTemplates")
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.btnTemplates.Appearance = Appearance3
        Me.btnTemplates.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnTemplates.Name = "btnTemplates"
        '
        'picNoDict
        '
        resources.ApplyResources(Me.picNoDict, "picNoDict")
        Me.picNoDict.Name = "picNoDict"
        Me.picNoDict.TabStop = False
        '
        'picNo
        '
        resources.ApplyResources(Me.picNo, "picNo")
        Me.picNo.Name = "picNo"
        Me.picNo.TabStop = False
        '
        'picYes
        '
        resources.ApplyResources(Me.picYes, "picYes")
        Me.picYes.Name = "picYes"
        Me.picYes.TabStop = False
        '
        'picModify
        '
        resources.ApplyResources(Me.picModify, "picModify")
        Me.picModify.Name = "picModify"
        Me.picModify.TabStop = False
        '
        'picAdd
        '
        resources.ApplyResources(Me.picAdd, "picAdd")
        Me.picAdd.Name = "picAdd"
        Me.picAdd.TabStop = False
        '
        'picRegExp
        '
        resources.ApplyResources(Me.picRegExp, "picRegExp")
        Me.picRegExp.Name = "picRegExp"
        Me.picRegExp.TabStop = False
        '
        'picChecked
        '
        resources.ApplyResources(Me.picChecked, "picChecked")
        Me.picChecked.Name = "picChecked"
        Me.picChecked.TabStop = False
        '
        'picUnchecked
        '
        resources.ApplyResources(Me.picUnchecked, "picUnchecked")
        Me.picUnchecked.Name = "picUnchecked"
        Me.picUnchecked.TabStop = False
        '
        'picDict
        '
        resources.ApplyResources(Me.picDict, "picDict")
        Me.picDict.Name = "picDict"
        Me.picDict.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'txtRegExp
        '
        resources.ApplyResources(Me.txtRegExp, "txtRegExp")
        Me.txtRegExp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRegExp.Name = "txtRegExp"
        Me.txtRegExp.Text = ""
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'UltraTextEditor1
        '
        resources.ApplyResources(Me.UltraTextEditor1, "UltraTextEditor1")
        Me.UltraTextEditor1.Name = "UltraTextEditor1"
        Me.UltraTextEditor1.ReadOnly = True
        '
        'chkIgnoreBlanks
        '
        resources.ApplyResources(Me.chkIgnoreBlanks, "chkIgnoreBlanks")
        Me.chkIgnoreBlanks.Name = "chkIgnoreBlanks"
        '
        'chkIgnoreCase
        '
        resources.ApplyResources(Me.chkIgnoreCase, "chkIgnoreCase")
        Me.chkIgnoreCase.Name = "chkIgnoreCase"
        '
        'grbFormat
        '
        resources.ApplyResources(Me.grbFormat, "grbFormat")
        Me.grbFormat.Controls.Add(Me.btnDeleteRegExp)
        Me.grbFormat.Controls.Add(Me.btnAddRegExp)
        Me.grbFormat.Controls.Add(Me.btnClearRegExp)
        Me.grbFormat.Controls.Add(Me.btnModifyRegExp)
        Me.grbFormat.Controls.Add(Me.Panel_Format)
        Me.grbFormat.Controls.Add(Me.Tree_RegExps_Panel)
        Me.grbFormat.Controls.Add(Me.chkAllowEmptyField)
        Me.grbFormat.Name = "grbFormat"
        Me.grbFormat.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAllowEmptyField
        '
        resources.ApplyResources(Me.chkAllowEmptyField, "chkAllowEmptyField")
        Me.chkAllowEmptyField.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowEmptyField.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowEmptyField.Name = "chkAllowEmptyField"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 7000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.InitialDelay = 1200
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, PopupMenuTool1})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption")
        ButtonTool3.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool3.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool4.SharedProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool4.SharedProps.Category = resources.GetString("resource.Category1")
        PopupMenuTool2.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool2.SharedProps.Category = resources.GetString("resource.Category2")
        PopupMenuTool2.SharedProps.Visible = False
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool5.SharedProps")
        PopupMenuTool5.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3, PopupMenuTool4, PopupMenuTool5})
        PopupMenuTool6.SharedProps.Caption = resources.GetString("resource.Caption3")
        PopupMenuTool6.SharedProps.Category = resources.GetString("resource.Category3")
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        PopupMenuTool7.SharedProps.Caption = resources.GetString("resource.Caption4")
        PopupMenuTool7.SharedProps.Category = resources.GetString("resource.Category4")
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps"
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14})
        ButtonTool15.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool15.SharedProps.Category = resources.GetString("resource.Category5")
        ButtonTool16.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool16.SharedProps.Category = resources.GetString("resource.Category6")
        ButtonTool17.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool17.SharedProps.Category = resources.GetString("resource.Category7")
        ButtonTool18.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool18.SharedProps.Category = resources.GetString("resource.Category8")
        ButtonTool19.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool19.SharedProps.Category = resources.GetString("resource.Category9")
        ButtonTool20.SharedProps.Caption = resources.GetString("resource.Caption10")
        ButtonTool20.SharedProps.Category = resources.GetString("resource.Category10")
        ButtonTool21.SharedProps.Caption = resources.GetString("resource.Caption11")
        ButtonTool21.SharedProps.Category = resources.GetString("resource.Category11")
        ButtonTool22.SharedProps.Caption = resources.GetString("resource.Caption12")
        ButtonTool22.SharedProps.Category = resources.GetString("resource.Category12")
        ButtonTool23.SharedProps.Caption = resources.GetString("resource.Caption13")
        ButtonTool23.SharedProps.Category = resources.GetString("resource.Category13")
        ButtonTool24.SharedProps.Caption = resources.GetString("resource.Caption14")
        ButtonTool24.SharedProps.Category = resources.GetString("resource.Category14")
        PopupMenuTool8.SharedProps.Caption = resources.GetString("resource.Caption15")
        PopupMenuTool8.SharedProps.Category = resources.GetString("resource.Category15")
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, PopupMenuTool2, PopupMenuTool6, PopupMenuTool7, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, PopupMenuTool8})
        '
        'ctlLocFormatDef
        '
        Me.Controls.Add(Me.grbFormat)
        Me.Name = "ctlLocFormatDef"
        resources.ApplyResources(Me, "$this")
        Me.Tree_RegExps_Panel.ResumeLayout(False)
        CType(Me.Tree_RegExps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Format.ResumeLayout(False)
        Me.Panel_Format.PerformLayout()
        CType(Me.txtErrorDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIgnoreChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picYes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picModify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRegExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbFormat.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkHighPerformance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnLocalizations As Infragistics.Win.Misc.UltraButton

End Class
