<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlStructureAnchorType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlStructureAnchorType))
        Me.grpAvailableAnchortypes = New Infragistics.Win.Misc.UltraGroupBox()
        Me.numThreshold = New System.Windows.Forms.NumericUpDown()
        Me.lblThreshold = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.lbAvalibleAnchorTypes = New System.Windows.Forms.Label()
        Me.lbMinHeight = New System.Windows.Forms.Label()
        Me.lblMinWidth = New System.Windows.Forms.Label()
        Me.rlbAnchorTypes = New Galtarix.Shared.RadioListBox()
        Me.CBCanTouchBorder = New System.Windows.Forms.CheckBox()
        Me.cmbNumericBoxMinWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbNumericBoxMinHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbMMLength = New System.Windows.Forms.Label()
        Me.lbMMWidth = New System.Windows.Forms.Label()
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrorProvider_Warning = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.grpAvailableAnchortypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAvailableAnchortypes.SuspendLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNumericBoxMinWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNumericBoxMinHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider_Warning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAvailableAnchortypes
        '
        resources.ApplyResources(Me.grpAvailableAnchortypes, "grpAvailableAnchortypes")
        Me.grpAvailableAnchortypes.Controls.Add(Me.numThreshold)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lblThreshold)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lblPercent)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lbAvalibleAnchorTypes)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lbMinHeight)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lblMinWidth)
        Me.grpAvailableAnchortypes.Controls.Add(Me.rlbAnchorTypes)
        Me.grpAvailableAnchortypes.Controls.Add(Me.CBCanTouchBorder)
        Me.grpAvailableAnchortypes.Controls.Add(Me.cmbNumericBoxMinWidth)
        Me.grpAvailableAnchortypes.Controls.Add(Me.cmbNumericBoxMinHeight)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lbMMLength)
        Me.grpAvailableAnchortypes.Controls.Add(Me.lbMMWidth)
        Me.ErrorProvider_Warning.SetIconAlignment(Me.grpAvailableAnchortypes, CType(resources.GetObject("grpAvailableAnchortypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpAvailableAnchortypes, CType(resources.GetObject("grpAvailableAnchortypes.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconPadding(Me.grpAvailableAnchortypes, CType(resources.GetObject("grpAvailableAnchortypes.IconPadding"), Integer))
        Me.ErrorProvider.SetIconPadding(Me.grpAvailableAnchortypes, CType(resources.GetObject("grpAvailableAnchortypes.IconPadding1"), Integer))
        Me.grpAvailableAnchortypes.Name = "grpAvailableAnchortypes"
        Me.grpAvailableAnchortypes.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'numThreshold
        '
        resources.ApplyResources(Me.numThreshold, "numThreshold")
        Me.ErrorProvider_Warning.SetIconAlignment(Me.numThreshold, CType(resources.GetObject("numThreshold.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.numThreshold, CType(resources.GetObject("numThreshold.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconPadding(Me.numThreshold, CType(resources.GetObject("numThreshold.IconPadding"), Integer))
        Me.ErrorProvider.SetIconPadding(Me.numThreshold, CType(resources.GetObject("numThreshold.IconPadding1"), Integer))
        Me.numThreshold.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numThreshold.Name = "numThreshold"
        Me.numThreshold.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'lblThreshold
        '
        resources.ApplyResources(Me.lblThreshold, "lblThreshold")
        Me.lblThreshold.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblThreshold, CType(resources.GetObject("lblThreshold.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lblThreshold, CType(resources.GetObject("lblThreshold.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lblThreshold, CType(resources.GetObject("lblThreshold.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lblThreshold, CType(resources.GetObject("lblThreshold.IconPadding1"), Integer))
        Me.lblThreshold.Name = "lblThreshold"
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblPercent, CType(resources.GetObject("lblPercent.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lblPercent, CType(resources.GetObject("lblPercent.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lblPercent, CType(resources.GetObject("lblPercent.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lblPercent, CType(resources.GetObject("lblPercent.IconPadding1"), Integer))
        Me.lblPercent.Name = "lblPercent"
        '
        'lbAvalibleAnchorTypes
        '
        resources.ApplyResources(Me.lbAvalibleAnchorTypes, "lbAvalibleAnchorTypes")
        Me.lbAvalibleAnchorTypes.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lbAvalibleAnchorTypes, CType(resources.GetObject("lbAvalibleAnchorTypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lbAvalibleAnchorTypes, CType(resources.GetObject("lbAvalibleAnchorTypes.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbAvalibleAnchorTypes, CType(resources.GetObject("lbAvalibleAnchorTypes.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lbAvalibleAnchorTypes, CType(resources.GetObject("lbAvalibleAnchorTypes.IconPadding1"), Integer))
        Me.lbAvalibleAnchorTypes.Name = "lbAvalibleAnchorTypes"
        '
        'lbMinHeight
        '
        resources.ApplyResources(Me.lbMinHeight, "lbMinHeight")
        Me.lbMinHeight.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lbMinHeight, CType(resources.GetObject("lbMinHeight.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lbMinHeight, CType(resources.GetObject("lbMinHeight.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbMinHeight, CType(resources.GetObject("lbMinHeight.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lbMinHeight, CType(resources.GetObject("lbMinHeight.IconPadding1"), Integer))
        Me.lbMinHeight.Name = "lbMinHeight"
        '
        'lblMinWidth
        '
        resources.ApplyResources(Me.lblMinWidth, "lblMinWidth")
        Me.lblMinWidth.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblMinWidth, CType(resources.GetObject("lblMinWidth.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lblMinWidth, CType(resources.GetObject("lblMinWidth.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lblMinWidth, CType(resources.GetObject("lblMinWidth.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lblMinWidth, CType(resources.GetObject("lblMinWidth.IconPadding1"), Integer))
        Me.lblMinWidth.Name = "lblMinWidth"
        '
        'rlbAnchorTypes
        '
        resources.ApplyResources(Me.rlbAnchorTypes, "rlbAnchorTypes")
        Me.rlbAnchorTypes.BackColor = System.Drawing.SystemColors.Window
        Me.rlbAnchorTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ErrorProvider.SetIconAlignment(Me.rlbAnchorTypes, CType(resources.GetObject("rlbAnchorTypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.rlbAnchorTypes, CType(resources.GetObject("rlbAnchorTypes.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconPadding(Me.rlbAnchorTypes, CType(resources.GetObject("rlbAnchorTypes.IconPadding"), Integer))
        Me.ErrorProvider.SetIconPadding(Me.rlbAnchorTypes, CType(resources.GetObject("rlbAnchorTypes.IconPadding1"), Integer))
        Me.rlbAnchorTypes.MultiColumn = True
        Me.rlbAnchorTypes.Name = "rlbAnchorTypes"
        Me.rlbAnchorTypes.Sorted = True
        '
        'CBCanTouchBorder
        '
        resources.ApplyResources(Me.CBCanTouchBorder, "CBCanTouchBorder")
        Me.CBCanTouchBorder.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider_Warning.SetIconAlignment(Me.CBCanTouchBorder, CType(resources.GetObject("CBCanTouchBorder.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.CBCanTouchBorder, CType(resources.GetObject("CBCanTouchBorder.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.CBCanTouchBorder, CType(resources.GetObject("CBCanTouchBorder.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.CBCanTouchBorder, CType(resources.GetObject("CBCanTouchBorder.IconPadding1"), Integer))
        Me.CBCanTouchBorder.Name = "CBCanTouchBorder"
        Me.CBCanTouchBorder.UseVisualStyleBackColor = False
        '
        'cmbNumericBoxMinWidth
        '
        resources.ApplyResources(Me.cmbNumericBoxMinWidth, "cmbNumericBoxMinWidth")
        Me.ErrorProvider.SetIconAlignment(Me.cmbNumericBoxMinWidth, CType(resources.GetObject("cmbNumericBoxMinWidth.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.cmbNumericBoxMinWidth, CType(resources.GetObject("cmbNumericBoxMinWidth.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmbNumericBoxMinWidth, CType(resources.GetObject("cmbNumericBoxMinWidth.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.cmbNumericBoxMinWidth, CType(resources.GetObject("cmbNumericBoxMinWidth.IconPadding1"), Integer))
        Me.cmbNumericBoxMinWidth.MaskInput = "nnnn.n"
        Me.cmbNumericBoxMinWidth.MaxValue = 10000
        Me.cmbNumericBoxMinWidth.MinValue = 0
        Me.cmbNumericBoxMinWidth.Name = "cmbNumericBoxMinWidth"
        Me.cmbNumericBoxMinWidth.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.cmbNumericBoxMinWidth.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cmbNumericBoxMinWidth.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'cmbNumericBoxMinHeight
        '
        resources.ApplyResources(Me.cmbNumericBoxMinHeight, "cmbNumericBoxMinHeight")
        Me.ErrorProvider.SetIconAlignment(Me.cmbNumericBoxMinHeight, CType(resources.GetObject("cmbNumericBoxMinHeight.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.cmbNumericBoxMinHeight, CType(resources.GetObject("cmbNumericBoxMinHeight.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmbNumericBoxMinHeight, CType(resources.GetObject("cmbNumericBoxMinHeight.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.cmbNumericBoxMinHeight, CType(resources.GetObject("cmbNumericBoxMinHeight.IconPadding1"), Integer))
        Me.cmbNumericBoxMinHeight.MaskInput = "nnnn.n"
        Me.cmbNumericBoxMinHeight.MaxValue = 10000
        Me.cmbNumericBoxMinHeight.MinValue = 0
        Me.cmbNumericBoxMinHeight.Name = "cmbNumericBoxMinHeight"
        Me.cmbNumericBoxMinHeight.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.cmbNumericBoxMinHeight.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cmbNumericBoxMinHeight.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'lbMMLength
        '
        resources.ApplyResources(Me.lbMMLength, "lbMMLength")
        Me.lbMMLength.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lbMMLength, CType(resources.GetObject("lbMMLength.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lbMMLength, CType(resources.GetObject("lbMMLength.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbMMLength, CType(resources.GetObject("lbMMLength.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lbMMLength, CType(resources.GetObject("lbMMLength.IconPadding1"), Integer))
        Me.lbMMLength.Name = "lbMMLength"
        '
        'lbMMWidth
        '
        resources.ApplyResources(Me.lbMMWidth, "lbMMWidth")
        Me.lbMMWidth.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lbMMWidth, CType(resources.GetObject("lbMMWidth.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconAlignment(Me.lbMMWidth, CType(resources.GetObject("lbMMWidth.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbMMWidth, CType(resources.GetObject("lbMMWidth.IconPadding"), Integer))
        Me.ErrorProvider_Warning.SetIconPadding(Me.lbMMWidth, CType(resources.GetObject("lbMMWidth.IconPadding1"), Integer))
        Me.lbMMWidth.Name = "lbMMWidth"
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = CType(3, Infragistics.Win.ToolTipDisplayStyle)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'ErrorProvider_Warning
        '
        Me.ErrorProvider_Warning.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider_Warning, "ErrorProvider_Warning")
        '
        'ctlGraphicAnchorType
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAvailableAnchortypes)
        Me.ErrorProvider_Warning.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider_Warning.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.ErrorProvider.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding1"), Integer))
        Me.Name = "ctlGraphicAnchorType"
        CType(Me.grpAvailableAnchortypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAvailableAnchortypes.ResumeLayout(False)
        Me.grpAvailableAnchortypes.PerformLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNumericBoxMinWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNumericBoxMinHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider_Warning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAvailableAnchortypes As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rlbAnchorTypes As Galtarix.Shared.RadioListBox
    Friend WithEvents CBCanTouchBorder As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNumericBoxMinWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbNumericBoxMinHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lbMMLength As System.Windows.Forms.Label
    Friend WithEvents lbMMWidth As System.Windows.Forms.Label
    Friend WithEvents lbMinHeight As System.Windows.Forms.Label
    Friend WithEvents lblMinWidth As System.Windows.Forms.Label
    Friend WithEvents lbAvalibleAnchorTypes As System.Windows.Forms.Label
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents numThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider_Warning As System.Windows.Forms.ErrorProvider

End Class
