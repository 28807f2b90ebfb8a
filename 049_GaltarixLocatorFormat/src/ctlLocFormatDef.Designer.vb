Partial Class ctlLocFormatDef
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents picEmpty As System.Windows.Forms.PictureBox
    Friend WithEvents picChecked As System.Windows.Forms.PictureBox
    Friend WithEvents grbFormat As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTestValue As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocFormatDef))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("FormatType")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Toolbar")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim UltraToolbar6 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool394 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool34 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddNewRegularExpression")
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewSimpleExpression")
        Dim ButtonTool81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewLevenshtein")
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewTrigram")
        Dim PopupMenuTool43 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuInsertIntoRegularExpression")
        Dim PopupMenuTool41 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuInsertIntoSimpleExpression")
        Dim PopupMenuTool31 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDictionaryQuickImport")
        Dim PopupMenuTool50 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool51 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool52 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim PopupMenuTool54 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool55 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuNumbersForRegularExpression")
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Number")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional number")
        Dim ButtonTool89 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("One or more numbers")
        Dim ButtonTool90 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("n numbers")
        Dim ButtonTool91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Between m and n numbers")
        Dim PopupMenuTool56 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuCharactersForRegularExpression")
        Dim ButtonTool92 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any single character")
        Dim ButtonTool93 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional character")
        Dim ButtonTool94 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character one or more times")
        Dim ButtonTool95 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character n times")
        Dim ButtonTool96 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character between m and n times")
        Dim ButtonTool97 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Number")
        Dim ButtonTool98 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("One or more numbers")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Between m and n numbers")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any single character")
        Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character n times")
        Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character between m and n times")
        Dim ButtonTool103 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Any character one or more times")
        Dim ButtonTool104 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("n numbers")
        Dim ButtonTool105 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional character")
        Dim ButtonTool106 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Optional number")
        Dim PopupMenuTool59 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDates")
        Dim ButtonTool107 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date1")
        Dim ButtonTool108 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date2")
        Dim ButtonTool109 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date I")
        Dim ButtonTool110 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date II")
        Dim ButtonTool111 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date I")
        Dim ButtonTool112 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date II")
        Dim ButtonTool113 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date III")
        Dim ButtonTool114 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date IV")
        Dim PopupMenuTool60 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAmounts")
        Dim ButtonTool115 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("European Amount With Comma")
        Dim ButtonTool116 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Dot")
        Dim ButtonTool117 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Blank")
        Dim ButtonTool118 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date1")
        Dim ButtonTool119 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date I")
        Dim ButtonTool120 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date I")
        Dim ButtonTool121 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dictionary Settings")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool122 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Blank")
        Dim ButtonTool123 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("US Amount With Dot")
        Dim ButtonTool124 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("European Amount With Comma")
        Dim ButtonTool125 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date II")
        Dim ButtonTool126 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date III")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("English Date IV")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("German Date II")
        Dim PopupMenuTool61 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTemplateExpressions")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool62 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAmounts")
        Dim PopupMenuTool63 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDates")
        Dim PopupMenuTool64 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDictionaryQuickImport")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dictionary Settings")
        Dim PopupMenuTool66 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuInsertIntoRegularExpression")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool70 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuNumbersForRegularExpression")
        Dim PopupMenuTool67 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuCharactersForRegularExpression")
        Dim PopupMenuTool68 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDictionaries")
        Dim PopupMenuTool42 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddNewRegularExpression")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool69 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAmounts")
        Dim PopupMenuTool71 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDates")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Numerical Date2")
        Dim PopupMenuTool65 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuInsertIntoSimpleExpression")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool72 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuNumbersForSimpleExpression")
        Dim PopupMenuTool73 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAlphaForSimpleExpression")
        Dim PopupMenuTool74 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAlphaNumericsForSimpleExpression")
        Dim PopupMenuTool53 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuNumbersForSimpleExpression")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionOneNumber")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionNumbersBetween")
        Dim ButtonTool131 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionNumericWithFixedLength")
        Dim PopupMenuTool75 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAlphaForSimpleExpression")
        Dim ButtonTool132 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionSingleAlpha")
        Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaBetween")
        Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphabeticWithFixedLength")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionOneNumber")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionNumbersBetween")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionSingleAlpha")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaBetween")
        Dim PopupMenuTool76 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAlphaNumericsForSimpleExpression")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaNumericCharacter")
        Dim ButtonTool138 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaNumericBetween")
        Dim ButtonTool139 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphanumericWithFixedLength")
        Dim ButtonTool140 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaNumericCharacter")
        Dim ButtonTool141 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphaNumericBetween")
        Dim ButtonTool142 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphanumericWithFixedLength")
        Dim PopupMenuTool77 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDictionaries")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewSimpleExpression")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool148 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewLevenshtein")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool150 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddNewTrigram")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool152 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionNumericWithFixedLength")
        Dim ButtonTool153 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SimpleExpressionAlphabeticWithFixedLength")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTreeColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTestValue = New System.Windows.Forms.Label
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1_Fill_Panel = New System.Windows.Forms.Panel
        Me.picChecked = New System.Windows.Forms.PictureBox
        Me.Tree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.Editor = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
        Me.txtTestString = New System.Windows.Forms.TextBox
        Me.picEmpty = New System.Windows.Forms.PictureBox
        Me._Panel1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.grbFormat = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ctlLocFormatDef_Fill_Panel = New System.Windows.Forms.Panel
        Me.timerSelectEditor = New System.Windows.Forms.Timer(Me.components)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel1_Fill_Panel.SuspendLayout()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmpty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbFormat.SuspendLayout()
        Me.ctlLocFormatDef_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTestValue
        '
        resources.ApplyResources(Me.lblTestValue, "lblTestValue")
        Me.lblTestValue.BackColor = System.Drawing.Color.Transparent
        Me.lblTestValue.Name = "lblTestValue"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me.Panel1
        OptionSet1.AllowAllUp = False
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar4.DockedColumn = 0
        UltraToolbar4.DockedRow = 0
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6})
        UltraToolbar4.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar4.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        resources.ApplyResources(UltraToolbar4, "UltraToolbar1")
        UltraToolbar4.Visible = False
        UltraToolbar6.DockedColumn = 0
        UltraToolbar6.DockedRow = 0
        PopupMenuTool34.InstanceProps.IsFirstInGroup = True
        PopupMenuTool43.InstanceProps.IsFirstInGroup = True
        PopupMenuTool41.InstanceProps.IsFirstInGroup = True
        PopupMenuTool31.InstanceProps.IsFirstInGroup = True
        UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool394, PopupMenuTool9, PopupMenuTool10, PopupMenuTool11, PopupMenuTool34, ButtonTool80, ButtonTool81, ButtonTool83, PopupMenuTool43, PopupMenuTool41, PopupMenuTool31, PopupMenuTool50, PopupMenuTool51, PopupMenuTool52, PopupMenuTool54})
        UltraToolbar6.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar6.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar6.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        UltraToolbar6.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        resources.ApplyResources(UltraToolbar6, "UltraToolbar2")
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar4, UltraToolbar6})
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16, "Appearance16")
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        Appearance16.ForceApplyResources = "|FontData"
        ButtonTool86.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(ButtonTool86.SharedPropsInternal, "ButtonTool5.SharedPropsInternal")
        ButtonTool86.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool55.SharedPropsInternal, "PopupMenuTool18.SharedPropsInternal")
        PopupMenuTool55.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool87, ButtonTool88, ButtonTool89, ButtonTool90, ButtonTool91})
        PopupMenuTool55.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool56.SharedPropsInternal, "PopupMenuTool19.SharedPropsInternal")
        PopupMenuTool56.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool92, ButtonTool93, ButtonTool94, ButtonTool95, ButtonTool96})
        PopupMenuTool56.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool97.SharedPropsInternal, "ButtonTool17.SharedPropsInternal")
        ButtonTool97.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool98.SharedPropsInternal, "ButtonTool18.SharedPropsInternal")
        ButtonTool98.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool99.SharedPropsInternal, "ButtonTool19.SharedPropsInternal")
        ButtonTool99.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool100.SharedPropsInternal, "ButtonTool20.SharedPropsInternal")
        ButtonTool100.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool101.SharedPropsInternal, "ButtonTool21.SharedPropsInternal")
        ButtonTool101.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool102.SharedPropsInternal, "ButtonTool22.SharedPropsInternal")
        ButtonTool102.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool103.SharedPropsInternal, "ButtonTool23.SharedPropsInternal")
        ButtonTool103.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool104.SharedPropsInternal, "ButtonTool24.SharedPropsInternal")
        ButtonTool104.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool105.SharedPropsInternal, "ButtonTool25.SharedPropsInternal")
        ButtonTool105.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool106.SharedPropsInternal, "ButtonTool26.SharedPropsInternal")
        ButtonTool106.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool59.SharedPropsInternal, "PopupMenuTool20.SharedPropsInternal")
        ButtonTool109.InstanceProps.IsFirstInGroup = True
        PopupMenuTool59.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool107, ButtonTool108, ButtonTool109, ButtonTool110, ButtonTool111, ButtonTool112, ButtonTool113, ButtonTool114})
        PopupMenuTool59.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool60.SharedPropsInternal, "PopupMenuTool21.SharedPropsInternal")
        PopupMenuTool60.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool115, ButtonTool116, ButtonTool117})
        PopupMenuTool60.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool118.SharedPropsInternal, "ButtonTool38.SharedPropsInternal")
        ButtonTool118.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool119.SharedPropsInternal, "ButtonTool39.SharedPropsInternal")
        ButtonTool119.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool120.SharedPropsInternal, "ButtonTool40.SharedPropsInternal")
        ButtonTool120.ForceApplyResources = "SharedPropsInternal"
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20, "Appearance20")
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        Appearance20.ForceApplyResources = "|FontData"
        ButtonTool121.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        resources.ApplyResources(ButtonTool121.SharedPropsInternal, "ButtonTool41.SharedPropsInternal")
        ButtonTool121.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool122.SharedPropsInternal, "ButtonTool42.SharedPropsInternal")
        ButtonTool122.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool123.SharedPropsInternal, "ButtonTool43.SharedPropsInternal")
        ButtonTool123.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool124.SharedPropsInternal, "ButtonTool44.SharedPropsInternal")
        ButtonTool124.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool125.SharedPropsInternal, "ButtonTool45.SharedPropsInternal")
        ButtonTool125.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool126.SharedPropsInternal, "ButtonTool46.SharedPropsInternal")
        ButtonTool126.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool127.SharedPropsInternal, "ButtonTool47.SharedPropsInternal")
        ButtonTool127.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool128.SharedPropsInternal, "ButtonTool48.SharedPropsInternal")
        ButtonTool128.ForceApplyResources = "SharedPropsInternal"
        Appearance21.Image = My.Resources.Resources.AddSepecial
        resources.ApplyResources(Appearance21, "Appearance21")
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        Appearance21.ForceApplyResources = "|FontData"
        PopupMenuTool61.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        resources.ApplyResources(PopupMenuTool61.SharedPropsInternal, "PopupMenuTool23.SharedPropsInternal")
        PopupMenuTool61.SharedPropsInternal.Visible = False
        PopupMenuTool61.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool62, PopupMenuTool63})
        PopupMenuTool61.ForceApplyResources = "SharedPropsInternal"
        Appearance22.Image = My.Resources.Resources.Dictionary
        resources.ApplyResources(Appearance22, "Appearance22")
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        Appearance22.ForceApplyResources = "|FontData"
        PopupMenuTool64.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(PopupMenuTool64.SharedPropsInternal, "PopupMenuTool26.SharedPropsInternal")
        PopupMenuTool64.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool129})
        PopupMenuTool64.ForceApplyResources = "SharedPropsInternal"
        PopupMenuTool66.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance24.Image = My.Resources.Resources.Insert_16_256
        resources.ApplyResources(Appearance24, "Appearance24")
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        Appearance24.ForceApplyResources = "|FontData"
        PopupMenuTool66.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(PopupMenuTool66.SharedPropsInternal, "PopupMenuTool27.SharedPropsInternal")
        PopupMenuTool66.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool70, PopupMenuTool67, PopupMenuTool68})
        PopupMenuTool66.ForceApplyResources = "SharedPropsInternal"
        PopupMenuTool42.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.None
        PopupMenuTool42.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        resources.ApplyResources(Appearance25, "Appearance25")
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        Appearance25.ForceApplyResources = "|FontData"
        PopupMenuTool42.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        resources.ApplyResources(PopupMenuTool42.SharedPropsInternal, "PopupMenuTool31.SharedPropsInternal")
        PopupMenuTool42.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool42.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool69, PopupMenuTool71})
        PopupMenuTool42.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool130.SharedPropsInternal, "ButtonTool51.SharedPropsInternal")
        ButtonTool130.ForceApplyResources = "SharedPropsInternal"
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        Appearance32.ForceApplyResources = "FontData|"
        PopupMenuTool65.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        resources.ApplyResources(PopupMenuTool65.SharedPropsInternal, "PopupMenuTool36.SharedPropsInternal")
        PopupMenuTool65.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool72, PopupMenuTool73, PopupMenuTool74})
        PopupMenuTool65.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool53.SharedPropsInternal, "PopupMenuTool17.SharedPropsInternal")
        PopupMenuTool53.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool36, ButtonTool40, ButtonTool131})
        PopupMenuTool53.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool75.SharedPropsInternal, "PopupMenuTool30.SharedPropsInternal")
        PopupMenuTool75.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool132, ButtonTool133, ButtonTool134})
        PopupMenuTool75.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool38.SharedPropsInternal, "ButtonTool2.SharedPropsInternal")
        ButtonTool38.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool39.SharedPropsInternal, "ButtonTool4.SharedPropsInternal")
        ButtonTool39.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool135.SharedPropsInternal, "ButtonTool52.SharedPropsInternal")
        ButtonTool135.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool136.SharedPropsInternal, "ButtonTool53.SharedPropsInternal")
        ButtonTool136.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool76.SharedPropsInternal, "PopupMenuTool2.SharedPropsInternal")
        PopupMenuTool76.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool137, ButtonTool138, ButtonTool139})
        PopupMenuTool76.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool140.SharedPropsInternal, "ButtonTool56.SharedPropsInternal")
        ButtonTool140.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool141.SharedPropsInternal, "ButtonTool57.SharedPropsInternal")
        ButtonTool141.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool142.SharedPropsInternal, "ButtonTool58.SharedPropsInternal")
        ButtonTool142.ForceApplyResources = "SharedPropsInternal"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        PopupMenuTool77.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        resources.ApplyResources(PopupMenuTool77.SharedPropsInternal, "PopupMenuTool40.SharedPropsInternal")
        PopupMenuTool77.ForceApplyResources = "SharedPropsInternal"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        ButtonTool146.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool146.SharedPropsInternal, "ButtonTool62.SharedPropsInternal")
        ButtonTool146.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool146.ForceApplyResources = "SharedPropsInternal"
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        Appearance28.ForceApplyResources = "FontData|"
        ButtonTool148.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        resources.ApplyResources(ButtonTool148.SharedPropsInternal, "ButtonTool63.SharedPropsInternal")
        ButtonTool148.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool148.ForceApplyResources = "SharedPropsInternal"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        Appearance29.ForceApplyResources = "FontData|"
        ButtonTool150.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        resources.ApplyResources(ButtonTool150.SharedPropsInternal, "ButtonTool64.SharedPropsInternal")
        ButtonTool150.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool150.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool152.SharedPropsInternal, "ButtonTool68.SharedPropsInternal")
        ButtonTool152.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool153.SharedPropsInternal, "ButtonTool69.SharedPropsInternal")
        ButtonTool153.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool86, PopupMenuTool55, PopupMenuTool56, ButtonTool97, ButtonTool98, ButtonTool99, ButtonTool100, ButtonTool101, ButtonTool102, ButtonTool103, ButtonTool104, ButtonTool105, ButtonTool106, PopupMenuTool59, PopupMenuTool60, ButtonTool118, ButtonTool119, ButtonTool120, ButtonTool121, ButtonTool122, ButtonTool123, ButtonTool124, ButtonTool125, ButtonTool126, ButtonTool127, ButtonTool128, PopupMenuTool61, PopupMenuTool64, PopupMenuTool66, PopupMenuTool42, ButtonTool130, PopupMenuTool65, PopupMenuTool53, PopupMenuTool75, ButtonTool38, ButtonTool39, ButtonTool135, ButtonTool136, PopupMenuTool76, ButtonTool140, ButtonTool141, ButtonTool142, PopupMenuTool77, ButtonTool146, ButtonTool148, ButtonTool150, ButtonTool152, ButtonTool153})
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel1_Fill_Panel)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Left)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Right)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Bottom)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Top)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel1_Fill_Panel
        '
        Me.Panel1_Fill_Panel.Controls.Add(Me.picChecked)
        Me.Panel1_Fill_Panel.Controls.Add(Me.Tree)
        Me.Panel1_Fill_Panel.Controls.Add(Me.Editor)
        Me.Panel1_Fill_Panel.Controls.Add(Me.txtTestString)
        Me.Panel1_Fill_Panel.Controls.Add(Me.lblTestValue)
        Me.Panel1_Fill_Panel.Controls.Add(Me.picEmpty)
        Me.Panel1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Panel1_Fill_Panel, "Panel1_Fill_Panel")
        Me.Panel1_Fill_Panel.Name = "Panel1_Fill_Panel"
        '
        'picChecked
        '
        resources.ApplyResources(Me.picChecked, "picChecked")
        Me.picChecked.Name = "picChecked"
        Me.picChecked.TabStop = False
        '
        'Tree
        '
        resources.ApplyResources(Me.Tree, "Tree")
        Appearance2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.Tree.Appearance = Appearance2
        Appearance3.BackColor = System.Drawing.SystemColors.HighlightText
        Appearance3.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.Tree.ColumnSettings.ActiveCellAppearance = Appearance3
        Me.Tree.ColumnSettings.BorderStyleColumnHeader = Infragistics.Win.UIElementBorderStyle.None
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance4.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.Tree.ColumnSettings.CellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.Color.Transparent
        Appearance5.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance5.FontData.Name = resources.GetString("resource.Name")
        Appearance5.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.Tree.ColumnSettings.ColumnHeaderAppearance = Appearance5
        Me.Tree.ColumnSettings.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Me.Tree.ColumnSettings.LabelPosition = Infragistics.Win.UltraWinTree.NodeLayoutLabelPosition.LabelOnly
        Me.Tree.ColumnSettings.LabelStyle = Infragistics.Win.UltraWinTree.NodeLayoutLabelStyle.Normal
        Appearance6.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        UltraTreeColumnSet1.ActiveCellAppearance = Appearance6
        UltraTreeColumnSet1.BorderStyleColumnHeader = Infragistics.Win.UIElementBorderStyle.None
        Appearance7.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        UltraTreeColumnSet1.CellAppearance = Appearance7
        Me.Tree.ColumnSettings.RootColumnSet = UltraTreeColumnSet1
        Me.Tree.ColumnSettings.ShowSortIndicators = Infragistics.Win.DefaultableBoolean.[False]
        Me.Tree.ColumnSettings.TipStyleCell = Infragistics.Win.UltraWinTree.TipStyleCell.Hide
        Me.Tree.HideSelection = False
        Me.Tree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Tree.Indent = 0
        Me.Tree.Name = "Tree"
        Me.Tree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Override1.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance8.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Override1.SelectedNodeAppearance = Appearance8
        Me.Tree.Override = Override1
        Me.Tree.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Grid
        '
        'Editor
        '
        resources.ApplyResources(Me.Editor, "Editor")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "|FontData"
        Me.Editor.Appearance = Appearance9
        Me.Editor.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.Editor.Name = "Editor"
        '
        'txtTestString
        '
        resources.ApplyResources(Me.txtTestString, "txtTestString")
        Me.txtTestString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTestString.Name = "txtTestString"
        '
        'picEmpty
        '
        resources.ApplyResources(Me.picEmpty, "picEmpty")
        Me.picEmpty.Name = "picEmpty"
        Me.picEmpty.TabStop = False
        '
        '_Panel1_Toolbars_Dock_Area_Left
        '
        Me._Panel1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel1_Toolbars_Dock_Area_Left, "_Panel1_Toolbars_Dock_Area_Left")
        Me._Panel1_Toolbars_Dock_Area_Left.Name = "_Panel1_Toolbars_Dock_Area_Left"
        Me._Panel1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Panel1_Toolbars_Dock_Area_Right
        '
        Me._Panel1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel1_Toolbars_Dock_Area_Right, "_Panel1_Toolbars_Dock_Area_Right")
        Me._Panel1_Toolbars_Dock_Area_Right.Name = "_Panel1_Toolbars_Dock_Area_Right"
        Me._Panel1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Panel1_Toolbars_Dock_Area_Bottom
        '
        Me._Panel1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel1_Toolbars_Dock_Area_Bottom, "_Panel1_Toolbars_Dock_Area_Bottom")
        Me._Panel1_Toolbars_Dock_Area_Bottom.Name = "_Panel1_Toolbars_Dock_Area_Bottom"
        Me._Panel1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_Panel1_Toolbars_Dock_Area_Top
        '
        Me._Panel1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel1_Toolbars_Dock_Area_Top, "_Panel1_Toolbars_Dock_Area_Top")
        Me._Panel1_Toolbars_Dock_Area_Top.Name = "_Panel1_Toolbars_Dock_Area_Top"
        Me._Panel1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'grbFormat
        '
        resources.ApplyResources(Me.grbFormat, "grbFormat")
        Me.grbFormat.Controls.Add(Me.Panel1)
        Me.grbFormat.Name = "grbFormat"
        Me.grbFormat.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Borderless
        Me.UltraToolTipManager1.InitialDelay = 1200
        Appearance15.FontData.Name = resources.GetString("resource.Name1")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = ""
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance15
        '
        'ctlLocFormatDef_Fill_Panel
        '
        Me.ctlLocFormatDef_Fill_Panel.Controls.Add(Me.grbFormat)
        Me.ctlLocFormatDef_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ctlLocFormatDef_Fill_Panel, "ctlLocFormatDef_Fill_Panel")
        Me.ctlLocFormatDef_Fill_Panel.Name = "ctlLocFormatDef_Fill_Panel"
        '
        'timerSelectEditor
        '
        Me.timerSelectEditor.Interval = 1
        '
        'ctlLocFormatDef
        '
        Me.Controls.Add(Me.ctlLocFormatDef_Fill_Panel)
        Me.Name = "ctlLocFormatDef"
        resources.ApplyResources(Me, "$this")
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1_Fill_Panel.ResumeLayout(False)
        Me.Panel1_Fill_Panel.PerformLayout()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmpty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbFormat.ResumeLayout(False)
        Me.ctlLocFormatDef_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTestString As System.Windows.Forms.TextBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents ctlLocFormatDef_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Tree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents Editor As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents timerSelectEditor As System.Windows.Forms.Timer
End Class
