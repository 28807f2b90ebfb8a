<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLocEvalDef
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClearKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel_Keywords As System.Windows.Forms.Panel
    Friend WithEvents chkExactKeyword As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtWeight As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDictionaries As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRelation As System.Windows.Forms.Label
    Friend WithEvents cmbDistance As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNewExpression As System.Windows.Forms.Label
    Friend WithEvents txtKeyword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents trbWeight As Galtarix.Shared.TrackBar
    Friend WithEvents btnModifyKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddKeyword As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Tree_Keywords_Panel As System.Windows.Forms.Panel
    Friend WithEvents picNoDict As System.Windows.Forms.PictureBox
    Friend WithEvents picNo As System.Windows.Forms.PictureBox
    Friend WithEvents picYes As System.Windows.Forms.PictureBox
    Friend WithEvents picModify As System.Windows.Forms.PictureBox
    Friend WithEvents picAdd As System.Windows.Forms.PictureBox
    Friend WithEvents picRegExp As System.Windows.Forms.PictureBox
    Friend WithEvents picChecked As System.Windows.Forms.PictureBox
    Friend WithEvents picUnchecked As System.Windows.Forms.PictureBox
    Friend WithEvents picDict As System.Windows.Forms.PictureBox
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _dlgLocFormat_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocFormat_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocFormat_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocFormat_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents epWeight As System.Windows.Forms.ErrorProvider
    Friend WithEvents epAlmostEqual As System.Windows.Forms.ErrorProvider
    Friend WithEvents grbKeyWords As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtReplaceChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocEvalDef))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Toolbar")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplates")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplates")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Numbers")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Characters")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dates")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Amounts")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Numbers")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Number")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional number")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("One or more numbers")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("n numbers")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Between m and n numbers")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Characters")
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
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dates")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date I")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date II")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date I")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date II")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date III")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date IV")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Amounts")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("European Amount With Comma")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Dot")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Blank")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date I")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date I")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Highlight Fields", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Highlight Locators", "")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Dictionaries")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dictionary Settings")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dictionary Settings")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Blank")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Dot")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("European Amount With Comma")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date II")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date III")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date IV")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date II")
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Refresh Dictionaries")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnClearKeyword = New Infragistics.Win.Misc.UltraButton
        Me.Panel_Keywords = New System.Windows.Forms.Panel
        Me.chkWholePhrase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.pctMatch = New System.Windows.Forms.PictureBox
        Me.btnLeftAndBelow = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnBelow = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnLeftAndAbove = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnRightAndBelow = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnRight = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnRightAndAbove = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnAbove = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnLeft = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmbDistance = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.picNoDict = New System.Windows.Forms.PictureBox
        Me.picNo = New System.Windows.Forms.PictureBox
        Me.picYes = New System.Windows.Forms.PictureBox
        Me.picModify = New System.Windows.Forms.PictureBox
        Me.picAdd = New System.Windows.Forms.PictureBox
        Me.picRegExp = New System.Windows.Forms.PictureBox
        Me.picChecked = New System.Windows.Forms.PictureBox
        Me.picUnchecked = New System.Windows.Forms.PictureBox
        Me.picDict = New System.Windows.Forms.PictureBox
        Me.txtWeight = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnDictionaries = New Infragistics.Win.Misc.UltraButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblRelation = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKeyword = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.trbWeight = New Galtarix.Shared.TrackBar
        Me.lblNewExpression = New System.Windows.Forms.Label
        Me.chkExactKeyword = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnModifyKeyword = New Infragistics.Win.Misc.UltraButton
        Me.btnDeleteKeyword = New Infragistics.Win.Misc.UltraButton
        Me.btnAddKeyword = New Infragistics.Win.Misc.UltraButton
        Me.Tree_Keywords_Panel = New System.Windows.Forms.Panel
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Use = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Dictionary = New System.Windows.Forms.DataGridViewImageColumn
        Me.Keyword = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Relation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Distance = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Weight = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SearchExact = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.WholePhrase = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._dlgLocFormat_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._dlgLocFormat_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._dlgLocFormat_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.grbKeyWords = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtReplaceChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label6 = New System.Windows.Forms.Label
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.epWeight = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epAlmostEqual = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.Panel_Keywords.SuspendLayout()
        CType(Me.chkWholePhrase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeftAndBelow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBelow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeftAndAbove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRightAndBelow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRightAndAbove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAbove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picYes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picModify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRegExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeyword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExactKeyword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tree_Keywords_Panel.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbKeyWords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbKeyWords.SuspendLayout()
        CType(Me.txtReplaceChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epAlmostEqual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClearKeyword
        '
        resources.ApplyResources(Me.btnClearKeyword, "btnClearKeyword")
        Me.btnClearKeyword.Name = "btnClearKeyword"
        '
        'Panel_Keywords
        '
        resources.ApplyResources(Me.Panel_Keywords, "Panel_Keywords")
        Me.Panel_Keywords.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel_Keywords.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Keywords.Controls.Add(Me.chkWholePhrase)
        Me.Panel_Keywords.Controls.Add(Me.pctMatch)
        Me.Panel_Keywords.Controls.Add(Me.btnLeftAndBelow)
        Me.Panel_Keywords.Controls.Add(Me.btnBelow)
        Me.Panel_Keywords.Controls.Add(Me.btnLeftAndAbove)
        Me.Panel_Keywords.Controls.Add(Me.btnRightAndBelow)
        Me.Panel_Keywords.Controls.Add(Me.btnRight)
        Me.Panel_Keywords.Controls.Add(Me.btnRightAndAbove)
        Me.Panel_Keywords.Controls.Add(Me.btnAbove)
        Me.Panel_Keywords.Controls.Add(Me.btnLeft)
        Me.Panel_Keywords.Controls.Add(Me.cmbDistance)
        Me.Panel_Keywords.Controls.Add(Me.picNoDict)
        Me.Panel_Keywords.Controls.Add(Me.picNo)
        Me.Panel_Keywords.Controls.Add(Me.picYes)
        Me.Panel_Keywords.Controls.Add(Me.picModify)
        Me.Panel_Keywords.Controls.Add(Me.picAdd)
        Me.Panel_Keywords.Controls.Add(Me.picRegExp)
        Me.Panel_Keywords.Controls.Add(Me.picChecked)
        Me.Panel_Keywords.Controls.Add(Me.picUnchecked)
        Me.Panel_Keywords.Controls.Add(Me.picDict)
        Me.Panel_Keywords.Controls.Add(Me.txtWeight)
        Me.Panel_Keywords.Controls.Add(Me.Label2)
        Me.Panel_Keywords.Controls.Add(Me.Label1)
        Me.Panel_Keywords.Controls.Add(Me.btnDictionaries)
        Me.Panel_Keywords.Controls.Add(Me.Label4)
        Me.Panel_Keywords.Controls.Add(Me.lblRelation)
        Me.Panel_Keywords.Controls.Add(Me.Label3)
        Me.Panel_Keywords.Controls.Add(Me.txtKeyword)
        Me.Panel_Keywords.Controls.Add(Me.trbWeight)
        Me.Panel_Keywords.Controls.Add(Me.lblNewExpression)
        Me.Panel_Keywords.Controls.Add(Me.chkExactKeyword)
        Me.Panel_Keywords.Name = "Panel_Keywords"
        '
        'chkWholePhrase
        '
        resources.ApplyResources(Me.chkWholePhrase, "chkWholePhrase")
        Me.chkWholePhrase.Name = "chkWholePhrase"
        '
        'pctMatch
        '
        resources.ApplyResources(Me.pctMatch, "pctMatch")
        Me.pctMatch.Name = "pctMatch"
        Me.pctMatch.TabStop = False
        '
        'btnLeftAndBelow
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnLeftAndBelow.Appearance = Appearance1
        resources.ApplyResources(Me.btnLeftAndBelow, "btnLeftAndBelow")
        Me.btnLeftAndBelow.Name = "btnLeftAndBelow"
        Me.btnLeftAndBelow.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnBelow
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnBelow.Appearance = Appearance2
        resources.ApplyResources(Me.btnBelow, "btnBelow")
        Me.btnBelow.Name = "btnBelow"
        Me.btnBelow.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnLeftAndAbove
        '
        Me.btnLeftAndAbove.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnLeftAndAbove.Appearance = Appearance3
        Me.btnLeftAndAbove.BackColor = System.Drawing.Color.Transparent
        Me.btnLeftAndAbove.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnLeftAndAbove, "btnLeftAndAbove")
        Me.btnLeftAndAbove.Name = "btnLeftAndAbove"
        Me.btnLeftAndAbove.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnRightAndBelow
        '
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnRightAndBelow.Appearance = Appearance4
        resources.ApplyResources(Me.btnRightAndBelow, "btnRightAndBelow")
        Me.btnRightAndBelow.Name = "btnRightAndBelow"
        Me.btnRightAndBelow.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnRight
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.btnRight.Appearance = Appearance5
        resources.ApplyResources(Me.btnRight, "btnRight")
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnRightAndAbove
        '
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        Me.btnRightAndAbove.Appearance = Appearance6
        resources.ApplyResources(Me.btnRightAndAbove, "btnRightAndAbove")
        Me.btnRightAndAbove.Name = "btnRightAndAbove"
        Me.btnRightAndAbove.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnAbove
        '
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        Me.btnAbove.Appearance = Appearance7
        resources.ApplyResources(Me.btnAbove, "btnAbove")
        Me.btnAbove.Name = "btnAbove"
        Me.btnAbove.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnLeft
        '
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "|FontData"
        Me.btnLeft.Appearance = Appearance8
        resources.ApplyResources(Me.btnLeft, "btnLeft")
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'cmbDistance
        '
        Me.cmbDistance.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbDistance, "cmbDistance")
        Me.cmbDistance.MaxDropDownItems = 3
        Me.cmbDistance.MaxLength = 0
        Me.cmbDistance.Name = "cmbDistance"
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
        'txtWeight
        '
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
        'btnDictionaries
        '
        Appearance9.Image = My.Resources.Resources.AddonStartDark_16_256_
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.btnDictionaries.Appearance = Appearance9
        Me.btnDictionaries.BackColorInternal = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnDictionaries, "btnDictionaries")
        Me.btnDictionaries.Name = "btnDictionaries"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblRelation
        '
        resources.ApplyResources(Me.lblRelation, "lblRelation")
        Me.lblRelation.Name = "lblRelation"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtKeyword
        '
        resources.ApplyResources(Me.txtKeyword, "txtKeyword")
        Me.txtKeyword.Name = "txtKeyword"
        '
        'trbWeight
        '
        Me.trbWeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.trbWeight, "trbWeight")
        Me.trbWeight.LargeChange = 25
        Me.trbWeight.Maximum = 100
        Me.trbWeight.Minimum = -100
        Me.trbWeight.Name = "trbWeight"
        Me.trbWeight.SmallChange = 5
        Me.trbWeight.TickFrequency = 20
        Me.trbWeight.Value = 100
        '
        'lblNewExpression
        '
        resources.ApplyResources(Me.lblNewExpression, "lblNewExpression")
        Me.lblNewExpression.Name = "lblNewExpression"
        '
        'chkExactKeyword
        '
        resources.ApplyResources(Me.chkExactKeyword, "chkExactKeyword")
        Me.chkExactKeyword.Name = "chkExactKeyword"
        '
        'btnModifyKeyword
        '
        resources.ApplyResources(Me.btnModifyKeyword, "btnModifyKeyword")
        Me.btnModifyKeyword.Name = "btnModifyKeyword"
        '
        'btnDeleteKeyword
        '
        resources.ApplyResources(Me.btnDeleteKeyword, "btnDeleteKeyword")
        Me.btnDeleteKeyword.Name = "btnDeleteKeyword"
        '
        'btnAddKeyword
        '
        Me.btnAddKeyword.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.btnAddKeyword, "btnAddKeyword")
        Me.btnAddKeyword.Name = "btnAddKeyword"
        '
        'Tree_Keywords_Panel
        '
        resources.ApplyResources(Me.Tree_Keywords_Panel, "Tree_Keywords_Panel")
        Me.Tree_Keywords_Panel.Controls.Add(Me.Grid)
        Me.Tree_Keywords_Panel.Controls.Add(Me._dlgLocFormat_Toolbars_Dock_Area_Bottom)
        Me.Tree_Keywords_Panel.Controls.Add(Me._dlgLocFormat_Toolbars_Dock_Area_Left)
        Me.Tree_Keywords_Panel.Controls.Add(Me._dlgLocFormat_Toolbars_Dock_Area_Right)
        Me.Tree_Keywords_Panel.Controls.Add(Me._dlgLocFormat_Toolbars_Dock_Area_Top)
        Me.Tree_Keywords_Panel.Name = "Tree_Keywords_Panel"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AllowUserToOrderColumns = True
        Me.Grid.AllowUserToResizeRows = False
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Grid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Use, Me.Dictionary, Me.Keyword, Me.Relation, Me.Distance, Me.Weight, Me.SearchExact, Me.WholePhrase})
        resources.ApplyResources(Me.Grid, "Grid")
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.ShowCellErrors = False
        Me.Grid.ShowEditingIcon = False
        Me.Grid.ShowRowErrors = False
        '
        'Use
        '
        Me.Use.FillWeight = 41.15379!
        resources.ApplyResources(Me.Use, "Use")
        Me.Use.Name = "Use"
        Me.Use.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Dictionary
        '
        Me.Dictionary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.Dictionary, "Dictionary")
        Me.Dictionary.Name = "Dictionary"
        Me.Dictionary.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dictionary.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Keyword
        '
        Me.Keyword.FillWeight = 71.65355!
        resources.ApplyResources(Me.Keyword, "Keyword")
        Me.Keyword.Name = "Keyword"
        Me.Keyword.ReadOnly = True
        '
        'Relation
        '
        Me.Relation.FillWeight = 71.65355!
        resources.ApplyResources(Me.Relation, "Relation")
        Me.Relation.Name = "Relation"
        Me.Relation.ReadOnly = True
        Me.Relation.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Distance
        '
        Me.Distance.FillWeight = 71.65355!
        resources.ApplyResources(Me.Distance, "Distance")
        Me.Distance.Name = "Distance"
        Me.Distance.ReadOnly = True
        Me.Distance.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Weight
        '
        Me.Weight.FillWeight = 50.0!
        resources.ApplyResources(Me.Weight, "Weight")
        Me.Weight.Name = "Weight"
        Me.Weight.ReadOnly = True
        '
        'SearchExact
        '
        Me.SearchExact.FillWeight = 71.65355!
        resources.ApplyResources(Me.SearchExact, "SearchExact")
        Me.SearchExact.Name = "SearchExact"
        Me.SearchExact.ReadOnly = True
        Me.SearchExact.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'WholePhrase
        '
        Me.WholePhrase.FillWeight = 71.65355!
        resources.ApplyResources(Me.WholePhrase, "WholePhrase")
        Me.WholePhrase.Name = "WholePhrase"
        Me.WholePhrase.ReadOnly = True
        Me.WholePhrase.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '_dlgLocFormat_Toolbars_Dock_Area_Bottom
        '
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocFormat_Toolbars_Dock_Area_Bottom, "_dlgLocFormat_Toolbars_Dock_Area_Bottom")
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.Name = "_dlgLocFormat_Toolbars_Dock_Area_Bottom"
        Me._dlgLocFormat_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_dlgLocFormat_Toolbars_Dock_Area_Left
        '
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocFormat_Toolbars_Dock_Area_Left, "_dlgLocFormat_Toolbars_Dock_Area_Left")
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.Name = "_dlgLocFormat_Toolbars_Dock_Area_Left"
        Me._dlgLocFormat_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_dlgLocFormat_Toolbars_Dock_Area_Right
        '
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocFormat_Toolbars_Dock_Area_Right, "_dlgLocFormat_Toolbars_Dock_Area_Right")
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.Name = "_dlgLocFormat_Toolbars_Dock_Area_Right"
        Me._dlgLocFormat_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_dlgLocFormat_Toolbars_Dock_Area_Top
        '
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocFormat_Toolbars_Dock_Area_Top, "_dlgLocFormat_Toolbars_Dock_Area_Top")
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.Name = "_dlgLocFormat_Toolbars_Dock_Area_Top"
        Me._dlgLocFormat_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'grbKeyWords
        '
        resources.ApplyResources(Me.grbKeyWords, "grbKeyWords")
        Me.grbKeyWords.Controls.Add(Me.txtReplaceChars)
        Me.grbKeyWords.Controls.Add(Me.Label6)
        Me.grbKeyWords.Controls.Add(Me.btnClearKeyword)
        Me.grbKeyWords.Controls.Add(Me.btnModifyKeyword)
        Me.grbKeyWords.Controls.Add(Me.Panel_Keywords)
        Me.grbKeyWords.Controls.Add(Me.btnDeleteKeyword)
        Me.grbKeyWords.Controls.Add(Me.btnAddKeyword)
        Me.grbKeyWords.Controls.Add(Me.Tree_Keywords_Panel)
        Me.grbKeyWords.Name = "grbKeyWords"
        Me.grbKeyWords.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtReplaceChars
        '
        resources.ApplyResources(Me.txtReplaceChars, "txtReplaceChars")
        Me.txtReplaceChars.Name = "txtReplaceChars"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2003
        Me.UltraToolTipManager1.InitialDelay = 1200
        '
        'epWeight
        '
        Me.epWeight.ContainerControl = Me
        resources.ApplyResources(Me.epWeight, "epWeight")
        '
        'epAlmostEqual
        '
        Me.epAlmostEqual.ContainerControl = Me
        resources.ApplyResources(Me.epAlmostEqual, "epAlmostEqual")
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
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, PopupMenuTool1, PopupMenuTool2})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar1.Visible = False
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        resources.ApplyResources(ButtonTool3.SharedPropsInternal, "ButtonTool3.SharedPropsInternal")
        ButtonTool3.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool4.SharedPropsInternal, "ButtonTool4.SharedPropsInternal")
        ButtonTool4.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool3.SharedPropsInternal, "PopupMenuTool3.SharedPropsInternal")
        PopupMenuTool3.SharedPropsInternal.Visible = False
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool5.SharedProps")
        PopupMenuTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool7.SharedProps, "PopupMenuTool7.SharedProps")
        PopupMenuTool7.ForceApplyResources = "SharedProps"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8})
        PopupMenuTool3.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool9.SharedPropsInternal, "PopupMenuTool9.SharedPropsInternal")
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
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        PopupMenuTool9.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool10.SharedPropsInternal, "PopupMenuTool10.SharedPropsInternal")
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
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14})
        PopupMenuTool10.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool15.SharedPropsInternal, "ButtonTool15.SharedPropsInternal")
        ButtonTool15.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool16.SharedPropsInternal, "ButtonTool16.SharedPropsInternal")
        ButtonTool16.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool17.SharedPropsInternal, "ButtonTool17.SharedPropsInternal")
        ButtonTool17.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool18.SharedPropsInternal, "ButtonTool18.SharedPropsInternal")
        ButtonTool18.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool19.SharedPropsInternal, "ButtonTool19.SharedPropsInternal")
        ButtonTool19.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool20.SharedPropsInternal, "ButtonTool20.SharedPropsInternal")
        ButtonTool20.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool21.SharedPropsInternal, "ButtonTool21.SharedPropsInternal")
        ButtonTool21.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool22.SharedPropsInternal, "ButtonTool22.SharedPropsInternal")
        ButtonTool22.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool23.SharedPropsInternal, "ButtonTool23.SharedPropsInternal")
        ButtonTool23.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool24.SharedPropsInternal, "ButtonTool24.SharedPropsInternal")
        ButtonTool24.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool11.SharedPropsInternal, "PopupMenuTool11.SharedPropsInternal")
        resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool25.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
        ButtonTool26.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool27.SharedProps")
        ButtonTool27.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool29.SharedProps, "ButtonTool29.SharedProps")
        ButtonTool29.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool30.SharedProps, "ButtonTool30.SharedProps")
        ButtonTool30.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool31.SharedProps, "ButtonTool31.SharedProps")
        ButtonTool31.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31})
        PopupMenuTool11.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool12.SharedPropsInternal, "PopupMenuTool12.SharedPropsInternal")
        resources.ApplyResources(ButtonTool32.SharedProps, "ButtonTool32.SharedProps")
        ButtonTool32.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool33.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool34.SharedProps")
        ButtonTool34.ForceApplyResources = "SharedProps"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool32, ButtonTool33, ButtonTool34})
        PopupMenuTool12.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool35.SharedPropsInternal, "ButtonTool35.SharedPropsInternal")
        ButtonTool35.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool36.SharedPropsInternal, "ButtonTool36.SharedPropsInternal")
        ButtonTool36.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool37.SharedPropsInternal, "ButtonTool37.SharedPropsInternal")
        ButtonTool37.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(StateButtonTool1.SharedPropsInternal, "StateButtonTool1.SharedPropsInternal")
        StateButtonTool1.ForceApplyResources = "SharedPropsInternal"
        StateButtonTool2.Checked = True
        resources.ApplyResources(StateButtonTool2.SharedPropsInternal, "StateButtonTool2.SharedPropsInternal")
        StateButtonTool2.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool13.SharedPropsInternal, "PopupMenuTool13.SharedPropsInternal")
        resources.ApplyResources(ButtonTool38.SharedProps, "ButtonTool38.SharedProps")
        ButtonTool38.ForceApplyResources = "SharedProps"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38})
        PopupMenuTool13.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool39.SharedPropsInternal, "ButtonTool39.SharedPropsInternal")
        ButtonTool39.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool40.SharedPropsInternal, "ButtonTool40.SharedPropsInternal")
        ButtonTool40.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool41.SharedPropsInternal, "ButtonTool41.SharedPropsInternal")
        ButtonTool41.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool42.SharedPropsInternal, "ButtonTool42.SharedPropsInternal")
        ButtonTool42.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool43.SharedPropsInternal, "ButtonTool43.SharedPropsInternal")
        ButtonTool43.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool44.SharedPropsInternal, "ButtonTool44.SharedPropsInternal")
        ButtonTool44.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool45.SharedPropsInternal, "ButtonTool45.SharedPropsInternal")
        ButtonTool45.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool46.SharedPropsInternal, "ButtonTool46.SharedPropsInternal")
        ButtonTool46.ForceApplyResources = "SharedPropsInternal"
        Appearance10.Image = My.Resources.Resources.DictionaryImport
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        PopupMenuTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        resources.ApplyResources(PopupMenuTool14.SharedPropsInternal, "PopupMenuTool14.SharedPropsInternal")
        PopupMenuTool14.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, PopupMenuTool3, PopupMenuTool9, PopupMenuTool10, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, PopupMenuTool11, PopupMenuTool12, ButtonTool35, ButtonTool36, ButtonTool37, StateButtonTool1, StateButtonTool2, PopupMenuTool13, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, PopupMenuTool14})
        '
        'ctlLocEvalDef
        '
        Me.Controls.Add(Me.grbKeyWords)
        Me.Name = "ctlLocEvalDef"
        resources.ApplyResources(Me, "$this")
        Me.Panel_Keywords.ResumeLayout(False)
        Me.Panel_Keywords.PerformLayout()
        CType(Me.chkWholePhrase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeftAndBelow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBelow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeftAndAbove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRightAndBelow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRightAndAbove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAbove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNoDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picYes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picModify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRegExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeyword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExactKeyword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tree_Keywords_Panel.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbKeyWords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbKeyWords.ResumeLayout(False)
        CType(Me.txtReplaceChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epAlmostEqual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnLeftAndBelow As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnBelow As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnLeftAndAbove As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnRightAndBelow As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnRight As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnRightAndAbove As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnAbove As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnLeft As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pctMatch As System.Windows.Forms.PictureBox
    Friend WithEvents chkWholePhrase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Use As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Dictionary As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Keyword As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Relation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Distance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Weight As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SearchExact As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents WholePhrase As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
