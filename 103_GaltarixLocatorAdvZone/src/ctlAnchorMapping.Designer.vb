<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAnchorMapping
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grbAnchorDefinition As Infragistics.Win.Misc.UltraGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAnchorMapping))
        Dim GridBagConstraint1 As Infragistics.Win.Layout.GridBagConstraint = New Infragistics.Win.Layout.GridBagConstraint()
        Dim GridBagConstraint2 As Infragistics.Win.Layout.GridBagConstraint = New Infragistics.Win.Layout.GridBagConstraint()
        Me.grbAnchorDefinition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TreeGridAnchorZones = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.grbAnchorMapping = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TreeGridAnchorMapping = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.UltraGridBagLayoutPanel1 = New Infragistics.Win.Misc.UltraGridBagLayoutPanel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.cbValidAnchor = New System.Windows.Forms.ComboBox()
        Me.lbValidAnchor = New System.Windows.Forms.Label()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.grbAnchorDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbAnchorDefinition.SuspendLayout()
        CType(Me.TreeGridAnchorZones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbAnchorMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbAnchorMapping.SuspendLayout()
        CType(Me.TreeGridAnchorMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGridBagLayoutPanel1.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grbAnchorDefinition
        '
        resources.ApplyResources(Me.grbAnchorDefinition, "grbAnchorDefinition")
        Me.grbAnchorDefinition.Controls.Add(Me.TreeGridAnchorZones)
        Me.ErrorProvider.SetIconAlignment(Me.grbAnchorDefinition, CType(resources.GetObject("grbAnchorDefinition.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grbAnchorDefinition, CType(resources.GetObject("grbAnchorDefinition.IconPadding"), Integer))
        Me.grbAnchorDefinition.Name = "grbAnchorDefinition"
        Me.grbAnchorDefinition.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'TreeGridAnchorZones
        '
        resources.ApplyResources(Me.TreeGridAnchorZones, "TreeGridAnchorZones")
        Me.ErrorProvider.SetIconAlignment(Me.TreeGridAnchorZones, CType(resources.GetObject("TreeGridAnchorZones.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.TreeGridAnchorZones, CType(resources.GetObject("TreeGridAnchorZones.IconPadding"), Integer))
        Me.TreeGridAnchorZones.Name = "TreeGridAnchorZones"
        Me.TreeGridAnchorZones.OcxState = CType(resources.GetObject("TreeGridAnchorZones.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'grbAnchorMapping
        '
        resources.ApplyResources(Me.grbAnchorMapping, "grbAnchorMapping")
        Me.grbAnchorMapping.Controls.Add(Me.TreeGridAnchorMapping)
        Me.ErrorProvider.SetIconAlignment(Me.grbAnchorMapping, CType(resources.GetObject("grbAnchorMapping.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grbAnchorMapping, CType(resources.GetObject("grbAnchorMapping.IconPadding"), Integer))
        Me.grbAnchorMapping.Name = "grbAnchorMapping"
        Me.grbAnchorMapping.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'TreeGridAnchorMapping
        '
        resources.ApplyResources(Me.TreeGridAnchorMapping, "TreeGridAnchorMapping")
        Me.ErrorProvider.SetIconAlignment(Me.TreeGridAnchorMapping, CType(resources.GetObject("TreeGridAnchorMapping.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.TreeGridAnchorMapping, CType(resources.GetObject("TreeGridAnchorMapping.IconPadding"), Integer))
        Me.TreeGridAnchorMapping.Name = "TreeGridAnchorMapping"
        Me.TreeGridAnchorMapping.OcxState = CType(resources.GetObject("TreeGridAnchorMapping.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'UltraGridBagLayoutPanel1
        '
        resources.ApplyResources(Me.UltraGridBagLayoutPanel1, "UltraGridBagLayoutPanel1")
        Me.UltraGridBagLayoutPanel1.Controls.Add(Me.btnAdd)
        Me.UltraGridBagLayoutPanel1.Controls.Add(Me.btnRemove)
        Me.ErrorProvider.SetIconAlignment(Me.UltraGridBagLayoutPanel1, CType(resources.GetObject("UltraGridBagLayoutPanel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.UltraGridBagLayoutPanel1, CType(resources.GetObject("UltraGridBagLayoutPanel1.IconPadding"), Integer))
        Me.UltraGridBagLayoutPanel1.Name = "UltraGridBagLayoutPanel1"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        GridBagConstraint1.Fill = Infragistics.Win.Layout.FillType.Both
        GridBagConstraint1.OriginX = 0
        GridBagConstraint1.OriginY = 0
        Me.UltraGridBagLayoutPanel1.SetGridBagConstraint(Me.btnAdd, GridBagConstraint1)
        Me.ErrorProvider.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"), Integer))
        Me.btnAdd.Name = "btnAdd"
        Me.UltraGridBagLayoutPanel1.SetPreferredSize(Me.btnAdd, New System.Drawing.Size(28, 25))
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        GridBagConstraint2.Fill = Infragistics.Win.Layout.FillType.Both
        GridBagConstraint2.OriginX = 0
        GridBagConstraint2.OriginY = 1
        Me.UltraGridBagLayoutPanel1.SetGridBagConstraint(Me.btnRemove, GridBagConstraint2)
        Me.ErrorProvider.SetIconAlignment(Me.btnRemove, CType(resources.GetObject("btnRemove.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.btnRemove, CType(resources.GetObject("btnRemove.IconPadding"), Integer))
        Me.btnRemove.Name = "btnRemove"
        Me.UltraGridBagLayoutPanel1.SetPreferredSize(Me.btnRemove, New System.Drawing.Size(28, 25))
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'cbValidAnchor
        '
        resources.ApplyResources(Me.cbValidAnchor, "cbValidAnchor")
        Me.cbValidAnchor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbValidAnchor.FormattingEnabled = True
        Me.ErrorProvider.SetIconAlignment(Me.cbValidAnchor, CType(resources.GetObject("cbValidAnchor.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cbValidAnchor, CType(resources.GetObject("cbValidAnchor.IconPadding"), Integer))
        Me.cbValidAnchor.Name = "cbValidAnchor"
        '
        'lbValidAnchor
        '
        resources.ApplyResources(Me.lbValidAnchor, "lbValidAnchor")
        Me.ErrorProvider.SetIconAlignment(Me.lbValidAnchor, CType(resources.GetObject("lbValidAnchor.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbValidAnchor, CType(resources.GetObject("lbValidAnchor.IconPadding"), Integer))
        Me.lbValidAnchor.Name = "lbValidAnchor"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        'ctlAnchorMapping
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lbValidAnchor)
        Me.Controls.Add(Me.cbValidAnchor)
        Me.Controls.Add(Me.UltraGridBagLayoutPanel1)
        Me.Controls.Add(Me.grbAnchorMapping)
        Me.Controls.Add(Me.grbAnchorDefinition)
        Me.ErrorProvider.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "ctlAnchorMapping"
        CType(Me.grbAnchorDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbAnchorDefinition.ResumeLayout(False)
        CType(Me.TreeGridAnchorZones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbAnchorMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbAnchorMapping.ResumeLayout(False)
        CType(Me.TreeGridAnchorMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGridBagLayoutPanel1.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeGridAnchorZones As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents grbAnchorMapping As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TreeGridAnchorMapping As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents UltraGridBagLayoutPanel1 As Infragistics.Win.Misc.UltraGridBagLayoutPanel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents cbValidAnchor As System.Windows.Forms.ComboBox
    Friend WithEvents lbValidAnchor As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
