<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCountrySpecificSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCountrySpecificSettings))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grpCountries = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ColumnTree_Panel = New System.Windows.Forms.Panel()
        Me.lstCountries = New System.Windows.Forms.ListBox()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.grpCountry = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uneRounding = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbRoundingMode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.optTaxModel = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.listTaxes = New System.Windows.Forms.ListBox()
        Me.btnDeleteTax = New Infragistics.Win.Misc.UltraButton()
        Me.txtTax = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAddTax = New Infragistics.Win.Misc.UltraButton()
        Me.pnlControl = New System.Windows.Forms.Panel()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grpCountries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCountries.SuspendLayout()
        Me.ColumnTree_Panel.SuspendLayout()
        CType(Me.grpCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCountry.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.uneRounding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRoundingMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTaxModel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grpCountries)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpCountry)
        '
        'grpCountries
        '
        Me.grpCountries.Controls.Add(Me.ColumnTree_Panel)
        resources.ApplyResources(Me.grpCountries, "grpCountries")
        Me.grpCountries.Name = "grpCountries"
        Me.grpCountries.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ColumnTree_Panel
        '
        Me.ColumnTree_Panel.Controls.Add(Me.lstCountries)
        Me.ColumnTree_Panel.Controls.Add(Me.btnAdd)
        Me.ColumnTree_Panel.Controls.Add(Me.btnRemove)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom)
        resources.ApplyResources(Me.ColumnTree_Panel, "ColumnTree_Panel")
        Me.ColumnTree_Panel.Name = "ColumnTree_Panel"
        '
        'lstCountries
        '
        resources.ApplyResources(Me.lstCountries, "lstCountries")
        Me.lstCountries.FormattingEnabled = True
        Me.lstCountries.Name = "lstCountries"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance2
        Me.btnAdd.Name = "btnAdd"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnRemove.Appearance = Appearance1
        Me.btnRemove.Name = "btnRemove"
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Left
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left, "_ColumnTree_Panel_Toolbars_Dock_Area_Left")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Left"
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Right
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right, "_ColumnTree_Panel_Toolbars_Dock_Area_Right")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Right"
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Top
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top, "_ColumnTree_Panel_Toolbars_Dock_Area_Top")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Top"
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom, "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom"
        '
        'grpCountry
        '
        Me.grpCountry.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.grpCountry, "grpCountry")
        Me.grpCountry.Name = "grpCountry"
        Me.grpCountry.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.uneRounding)
        Me.Panel2.Controls.Add(Me.UltraLabel1)
        Me.Panel2.Controls.Add(Me.cmbRoundingMode)
        Me.Panel2.Controls.Add(Me.optTaxModel)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.listTaxes)
        Me.Panel2.Controls.Add(Me.btnDeleteTax)
        Me.Panel2.Controls.Add(Me.txtTax)
        Me.Panel2.Controls.Add(Me.btnAddTax)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.LightGray
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.LightGray
        Me.Label2.Name = "Label2"
        '
        'uneRounding
        '
        resources.ApplyResources(Me.uneRounding, "uneRounding")
        Me.uneRounding.MaskInput = "n.nn"
        Me.uneRounding.MaxValue = 0.99R
        Me.uneRounding.MinValue = 0.01R
        Me.uneRounding.Name = "uneRounding"
        Me.uneRounding.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneRounding.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance12, "Appearance12")
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForceApplyResources = "FontData|"
        Me.UltraLabel1.Appearance = Appearance12
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'cmbRoundingMode
        '
        Me.cmbRoundingMode.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbRoundingMode, "cmbRoundingMode")
        Me.cmbRoundingMode.Name = "cmbRoundingMode"
        '
        'optTaxModel
        '
        Me.optTaxModel.BackColor = System.Drawing.Color.Transparent
        Me.optTaxModel.BackColorInternal = System.Drawing.Color.Transparent
        Me.optTaxModel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optTaxModel.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optTaxModel.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optTaxModel, "optTaxModel")
        Me.optTaxModel.MinColumnWidth = 200
        Me.optTaxModel.Name = "optTaxModel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'listTaxes
        '
        Me.listTaxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.listTaxes, "listTaxes")
        Me.listTaxes.Name = "listTaxes"
        '
        'btnDeleteTax
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnDeleteTax.Appearance = Appearance5
        Me.btnDeleteTax.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDeleteTax, "btnDeleteTax")
        Me.btnDeleteTax.Name = "btnDeleteTax"
        '
        'txtTax
        '
        resources.ApplyResources(Me.txtTax, "txtTax")
        Me.txtTax.Name = "txtTax"
        '
        'btnAddTax
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnAddTax.Appearance = Appearance6
        Me.btnAddTax.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAddTax, "btnAddTax")
        Me.btnAddTax.Name = "btnAddTax"
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.pnlControl, "pnlControl")
        Me.pnlControl.Name = "pnlControl"
        '
        'ctlCountrySpecificSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlControl)
        Me.Name = "ctlCountrySpecificSettings"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grpCountries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCountries.ResumeLayout(False)
        Me.ColumnTree_Panel.ResumeLayout(False)
        CType(Me.grpCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCountry.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.uneRounding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRoundingMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTaxModel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCountries As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ColumnTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstCountries As System.Windows.Forms.ListBox
    Friend WithEvents grpCountry As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uneRounding As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbRoundingMode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents optTaxModel As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents listTaxes As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteTax As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtTax As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAddTax As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlControl As System.Windows.Forms.Panel

End Class
