<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMultiFieldValRule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkMakeValid As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnConfig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbValMethods As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpFieldMapping As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkTableRule As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbTableNames As Infragistics.Win.UltraWinEditors.UltraComboEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgMultiFieldValRule))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.chkMakeValid = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnConfig = New Infragistics.Win.Misc.UltraButton()
        Me.cmbValMethods = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpFieldMapping = New Infragistics.Win.Misc.UltraGroupBox()
        Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkTableRule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmbTableNames = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.chkMakeValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cmbValMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFieldMapping.SuspendLayout()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTableRule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTableNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnHelp.Appearance = Appearance7
        Me.btnHelp.Name = "btnHelp"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'chkMakeValid
        '
        resources.ApplyResources(Me.chkMakeValid, "chkMakeValid")
        Me.chkMakeValid.Name = "chkMakeValid"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.btnConfig)
        Me.UltraGroupBox1.Controls.Add(Me.cmbValMethods)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnConfig
        '
        Me.btnConfig.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnConfig, "btnConfig")
        Me.btnConfig.Name = "btnConfig"
        '
        'cmbValMethods
        '
        Me.cmbValMethods.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbValMethods, "cmbValMethods")
        Me.cmbValMethods.MaxLength = 0
        Me.cmbValMethods.Name = "cmbValMethods"
        Me.cmbValMethods.ShowOverflowIndicator = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'grpFieldMapping
        '
        resources.ApplyResources(Me.grpFieldMapping, "grpFieldMapping")
        Me.grpFieldMapping.Controls.Add(Me.FieldGrid)
        Me.grpFieldMapping.Controls.Add(Me.Label2)
        Me.grpFieldMapping.Name = "grpFieldMapping"
        Me.grpFieldMapping.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'FieldGrid
        '
        resources.ApplyResources(Me.FieldGrid, "FieldGrid")
        Appearance8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me.FieldGrid.DisplayLayout.Appearance = Appearance8
        Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance10.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance10.FontData.Name = resources.GetString("resource.Name")
        Appearance10.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance10.ForeColor = System.Drawing.Color.White
        Appearance10.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance11.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance12
        Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkTableRule
        '
        resources.ApplyResources(Me.chkTableRule, "chkTableRule")
        Me.chkTableRule.Name = "chkTableRule"
        '
        'cmbTableNames
        '
        Me.cmbTableNames.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbTableNames, "cmbTableNames")
        Me.cmbTableNames.MaxLength = 0
        Me.cmbTableNames.Name = "cmbTableNames"
        Me.cmbTableNames.ShowOverflowIndicator = True
        '
        'dlgMultiFieldValRule
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpFieldMapping)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkMakeValid)
        Me.Controls.Add(Me.cmbTableNames)
        Me.Controls.Add(Me.chkTableRule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMultiFieldValRule"
        Me.ShowInTaskbar = False
        CType(Me.chkMakeValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cmbValMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFieldMapping.ResumeLayout(False)
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTableRule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTableNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
