Partial Class ctlFieldTypeLocScript
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblCreate As System.Windows.Forms.Label
    Friend WithEvents btnAddSubField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteSubField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TreeSubFields_Panel As System.Windows.Forms.Panel
    Friend WithEvents lblDisable As Label
    Friend WithEvents TreeSubFields As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents optFieldType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpSubFields As Infragistics.Win.Misc.UltraGroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlFieldTypeLocScript))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblCreate = New System.Windows.Forms.Label
        Me.btnAddSubField = New Infragistics.Win.Misc.UltraButton
        Me.btnDeleteSubField = New Infragistics.Win.Misc.UltraButton
        Me.TreeSubFields_Panel = New System.Windows.Forms.Panel
        Me.lblDisable = New System.Windows.Forms.Label
        Me.TreeSubFields = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.optFieldType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpSubFields = New Infragistics.Win.Misc.UltraGroupBox
        Me.TreeSubFields_Panel.SuspendLayout()
        CType(Me.TreeSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFieldType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSubFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCreate
        '
        Me.lblCreate.AccessibleDescription = resources.GetString("lblCreate.AccessibleDescription")
        Me.lblCreate.AccessibleName = resources.GetString("lblCreate.AccessibleName")
        Me.lblCreate.Anchor = CType(resources.GetObject("lblCreate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCreate.AutoSize = CType(resources.GetObject("lblCreate.AutoSize"), Boolean)
        Me.lblCreate.Dock = CType(resources.GetObject("lblCreate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCreate.Enabled = CType(resources.GetObject("lblCreate.Enabled"), Boolean)
        Me.lblCreate.Font = CType(resources.GetObject("lblCreate.Font"), System.Drawing.Font)
        Me.lblCreate.Image = CType(resources.GetObject("lblCreate.Image"), System.Drawing.Image)
        Me.lblCreate.ImageAlign = CType(resources.GetObject("lblCreate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCreate.ImageIndex = CType(resources.GetObject("lblCreate.ImageIndex"), Integer)
        Me.lblCreate.ImeMode = CType(resources.GetObject("lblCreate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCreate.Location = CType(resources.GetObject("lblCreate.Location"), System.Drawing.Point)
        Me.lblCreate.Name = "lblCreate"
        Me.lblCreate.RightToLeft = CType(resources.GetObject("lblCreate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCreate.Size = CType(resources.GetObject("lblCreate.Size"), System.Drawing.Size)
        Me.lblCreate.TabIndex = CType(resources.GetObject("lblCreate.TabIndex"), Integer)
        Me.lblCreate.Text = resources.GetString("lblCreate.Text")
        Me.lblCreate.TextAlign = CType(resources.GetObject("lblCreate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCreate.Visible = CType(resources.GetObject("lblCreate.Visible"), Boolean)
        '
        'btnAddSubField
        '
        Me.btnAddSubField.AccessibleDescription = resources.GetString("btnAddSubField.AccessibleDescription")
        Me.btnAddSubField.AccessibleName = resources.GetString("btnAddSubField.AccessibleName")
        Me.btnAddSubField.Anchor = CType(resources.GetObject("btnAddSubField.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnAddSubField.Appearance = Appearance1
        Me.btnAddSubField.AutoSize = CType(resources.GetObject("btnAddSubField.AutoSize"), Boolean)
        Me.btnAddSubField.BackgroundImage = CType(resources.GetObject("btnAddSubField.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSubField.Dock = CType(resources.GetObject("btnAddSubField.Dock"), System.Windows.Forms.DockStyle)
        Me.btnAddSubField.Enabled = CType(resources.GetObject("btnAddSubField.Enabled"), Boolean)
        Me.btnAddSubField.Font = CType(resources.GetObject("btnAddSubField.Font"), System.Drawing.Font)
        Me.btnAddSubField.ImeMode = CType(resources.GetObject("btnAddSubField.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnAddSubField.Location = CType(resources.GetObject("btnAddSubField.Location"), System.Drawing.Point)
        Me.btnAddSubField.Name = "btnAddSubField"
        Me.btnAddSubField.RightToLeft = CType(resources.GetObject("btnAddSubField.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnAddSubField.Size = CType(resources.GetObject("btnAddSubField.Size"), System.Drawing.Size)
        Me.btnAddSubField.TabIndex = CType(resources.GetObject("btnAddSubField.TabIndex"), Integer)
        Me.btnAddSubField.Text = resources.GetString("btnAddSubField.Text")
        Me.btnAddSubField.Visible = CType(resources.GetObject("btnAddSubField.Visible"), Boolean)
        '
        'btnDeleteSubField
        '
        Me.btnDeleteSubField.AccessibleDescription = resources.GetString("btnDeleteSubField.AccessibleDescription")
        Me.btnDeleteSubField.AccessibleName = resources.GetString("btnDeleteSubField.AccessibleName")
        Me.btnDeleteSubField.Anchor = CType(resources.GetObject("btnDeleteSubField.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnDeleteSubField.Appearance = Appearance2
        Me.btnDeleteSubField.AutoSize = CType(resources.GetObject("btnDeleteSubField.AutoSize"), Boolean)
        Me.btnDeleteSubField.BackgroundImage = CType(resources.GetObject("btnDeleteSubField.BackgroundImage"), System.Drawing.Image)
        Me.btnDeleteSubField.Dock = CType(resources.GetObject("btnDeleteSubField.Dock"), System.Windows.Forms.DockStyle)
        Me.btnDeleteSubField.Enabled = CType(resources.GetObject("btnDeleteSubField.Enabled"), Boolean)
        Me.btnDeleteSubField.Font = CType(resources.GetObject("btnDeleteSubField.Font"), System.Drawing.Font)
        Me.btnDeleteSubField.ImeMode = CType(resources.GetObject("btnDeleteSubField.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnDeleteSubField.Location = CType(resources.GetObject("btnDeleteSubField.Location"), System.Drawing.Point)
        Me.btnDeleteSubField.Name = "btnDeleteSubField"
        Me.btnDeleteSubField.RightToLeft = CType(resources.GetObject("btnDeleteSubField.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnDeleteSubField.Size = CType(resources.GetObject("btnDeleteSubField.Size"), System.Drawing.Size)
        Me.btnDeleteSubField.TabIndex = CType(resources.GetObject("btnDeleteSubField.TabIndex"), Integer)
        Me.btnDeleteSubField.Text = resources.GetString("btnDeleteSubField.Text")
        Me.btnDeleteSubField.Visible = CType(resources.GetObject("btnDeleteSubField.Visible"), Boolean)
        '
        'TreeSubFields_Panel
        '
        Me.TreeSubFields_Panel.AccessibleDescription = resources.GetString("TreeSubFields_Panel.AccessibleDescription")
        Me.TreeSubFields_Panel.AccessibleName = resources.GetString("TreeSubFields_Panel.AccessibleName")
        Me.TreeSubFields_Panel.Anchor = CType(resources.GetObject("TreeSubFields_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TreeSubFields_Panel.AutoScroll = CType(resources.GetObject("TreeSubFields_Panel.AutoScroll"), Boolean)
        Me.TreeSubFields_Panel.AutoScrollMargin = CType(resources.GetObject("TreeSubFields_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.TreeSubFields_Panel.AutoScrollMinSize = CType(resources.GetObject("TreeSubFields_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.TreeSubFields_Panel.BackgroundImage = CType(resources.GetObject("TreeSubFields_Panel.BackgroundImage"), System.Drawing.Image)
        Me.TreeSubFields_Panel.Controls.Add(Me.lblDisable)
        Me.TreeSubFields_Panel.Controls.Add(Me.TreeSubFields)
        Me.TreeSubFields_Panel.Dock = CType(resources.GetObject("TreeSubFields_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.TreeSubFields_Panel.Enabled = CType(resources.GetObject("TreeSubFields_Panel.Enabled"), Boolean)
        Me.TreeSubFields_Panel.Font = CType(resources.GetObject("TreeSubFields_Panel.Font"), System.Drawing.Font)
        Me.TreeSubFields_Panel.ImeMode = CType(resources.GetObject("TreeSubFields_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TreeSubFields_Panel.Location = CType(resources.GetObject("TreeSubFields_Panel.Location"), System.Drawing.Point)
        Me.TreeSubFields_Panel.Name = "TreeSubFields_Panel"
        Me.TreeSubFields_Panel.RightToLeft = CType(resources.GetObject("TreeSubFields_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TreeSubFields_Panel.Size = CType(resources.GetObject("TreeSubFields_Panel.Size"), System.Drawing.Size)
        Me.TreeSubFields_Panel.TabIndex = CType(resources.GetObject("TreeSubFields_Panel.TabIndex"), Integer)
        Me.TreeSubFields_Panel.Text = resources.GetString("TreeSubFields_Panel.Text")
        Me.TreeSubFields_Panel.Visible = CType(resources.GetObject("TreeSubFields_Panel.Visible"), Boolean)
        '
        'lblDisable
        '
        Me.lblDisable.AccessibleDescription = resources.GetString("lblDisable.AccessibleDescription")
        Me.lblDisable.AccessibleName = resources.GetString("lblDisable.AccessibleName")
        Me.lblDisable.Anchor = CType(resources.GetObject("lblDisable.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDisable.AutoSize = CType(resources.GetObject("lblDisable.AutoSize"), Boolean)
        Me.lblDisable.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisable.Dock = CType(resources.GetObject("lblDisable.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDisable.Enabled = CType(resources.GetObject("lblDisable.Enabled"), Boolean)
        Me.lblDisable.Font = CType(resources.GetObject("lblDisable.Font"), System.Drawing.Font)
        Me.lblDisable.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblDisable.Image = CType(resources.GetObject("lblDisable.Image"), System.Drawing.Image)
        Me.lblDisable.ImageAlign = CType(resources.GetObject("lblDisable.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblDisable.ImageIndex = CType(resources.GetObject("lblDisable.ImageIndex"), Integer)
        Me.lblDisable.ImeMode = CType(resources.GetObject("lblDisable.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDisable.Location = CType(resources.GetObject("lblDisable.Location"), System.Drawing.Point)
        Me.lblDisable.Name = "lblDisable"
        Me.lblDisable.RightToLeft = CType(resources.GetObject("lblDisable.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDisable.Size = CType(resources.GetObject("lblDisable.Size"), System.Drawing.Size)
        Me.lblDisable.TabIndex = CType(resources.GetObject("lblDisable.TabIndex"), Integer)
        Me.lblDisable.Text = resources.GetString("lblDisable.Text")
        Me.lblDisable.TextAlign = CType(resources.GetObject("lblDisable.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblDisable.Visible = CType(resources.GetObject("lblDisable.Visible"), Boolean)
        '
        'TreeSubFields
        '
        Me.TreeSubFields.AccessibleDescription = resources.GetString("TreeSubFields.AccessibleDescription")
        Me.TreeSubFields.AccessibleName = resources.GetString("TreeSubFields.AccessibleName")
        Me.TreeSubFields.Anchor = CType(resources.GetObject("TreeSubFields.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TreeSubFields.BackgroundImage = CType(resources.GetObject("TreeSubFields.BackgroundImage"), System.Drawing.Image)
        Me.TreeSubFields.ContainingControl = Me
        Me.TreeSubFields.Dock = CType(resources.GetObject("TreeSubFields.Dock"), System.Windows.Forms.DockStyle)
        Me.TreeSubFields.ImeMode = CType(resources.GetObject("TreeSubFields.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TreeSubFields.Location = CType(resources.GetObject("TreeSubFields.Location"), System.Drawing.Point)
        Me.TreeSubFields.Name = "TreeSubFields"
        Me.TreeSubFields.OcxState = CType(resources.GetObject("TreeSubFields.OcxState"), System.Windows.Forms.AxHost.State)
        Me.TreeSubFields.RightToLeft = CType(resources.GetObject("TreeSubFields.RightToLeft"), Boolean)
        Me.TreeSubFields.Size = CType(resources.GetObject("TreeSubFields.Size"), System.Drawing.Size)
        Me.TreeSubFields.TabIndex = CType(resources.GetObject("TreeSubFields.TabIndex"), Integer)
        Me.TreeSubFields.Text = resources.GetString("TreeSubFields.Text")
        Me.TreeSubFields.Visible = CType(resources.GetObject("TreeSubFields.Visible"), Boolean)
        '
        'optFieldType
        '
        Me.optFieldType.AccessibleDescription = resources.GetString("optFieldType.AccessibleDescription")
        Me.optFieldType.AccessibleName = resources.GetString("optFieldType.AccessibleName")
        Me.optFieldType.Anchor = CType(resources.GetObject("optFieldType.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.optFieldType.BackgroundImage = CType(resources.GetObject("optFieldType.BackgroundImage"), System.Drawing.Image)
        Me.optFieldType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optFieldType.Dock = CType(resources.GetObject("optFieldType.Dock"), System.Windows.Forms.DockStyle)
        Me.optFieldType.Enabled = CType(resources.GetObject("optFieldType.Enabled"), Boolean)
        Me.optFieldType.Font = CType(resources.GetObject("optFieldType.Font"), System.Drawing.Font)
        Me.optFieldType.ImeMode = CType(resources.GetObject("optFieldType.ImeMode"), System.Windows.Forms.ImeMode)
        Me.optFieldType.ItemAppearance = Appearance3
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        ValueListItem1.Appearance = Appearance4
        ValueListItem1.DataValue = "Simple field"
        ValueListItem1.DisplayText = resources.GetString("ValueListItem1.DisplayText")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        ValueListItem2.Appearance = Appearance5
        ValueListItem2.DataValue = "Group field"
        ValueListItem2.DisplayText = resources.GetString("ValueListItem2.DisplayText")
        Me.optFieldType.Items.Add(ValueListItem1)
        Me.optFieldType.Items.Add(ValueListItem2)
        Me.optFieldType.ItemSpacingVertical = 10
        Me.optFieldType.Location = CType(resources.GetObject("optFieldType.Location"), System.Drawing.Point)
        Me.optFieldType.Name = "optFieldType"
        Me.optFieldType.RightToLeft = CType(resources.GetObject("optFieldType.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.optFieldType.Size = CType(resources.GetObject("optFieldType.Size"), System.Drawing.Size)
        Me.optFieldType.TabIndex = CType(resources.GetObject("optFieldType.TabIndex"), Integer)
        Me.optFieldType.Text = resources.GetString("optFieldType.Text")
        Me.optFieldType.TextIndentation = 4
        Me.optFieldType.Visible = CType(resources.GetObject("optFieldType.Visible"), Boolean)
        '
        'grpSubFields
        '
        Me.grpSubFields.AccessibleDescription = resources.GetString("grpSubFields.AccessibleDescription")
        Me.grpSubFields.AccessibleName = resources.GetString("grpSubFields.AccessibleName")
        Me.grpSubFields.Anchor = CType(resources.GetObject("grpSubFields.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpSubFields.BackgroundImage = CType(resources.GetObject("grpSubFields.BackgroundImage"), System.Drawing.Image)
        Me.grpSubFields.Controls.Add(Me.TreeSubFields_Panel)
        Me.grpSubFields.Controls.Add(Me.btnDeleteSubField)
        Me.grpSubFields.Controls.Add(Me.btnAddSubField)
        Me.grpSubFields.Dock = CType(resources.GetObject("grpSubFields.Dock"), System.Windows.Forms.DockStyle)
        Me.grpSubFields.Enabled = CType(resources.GetObject("grpSubFields.Enabled"), Boolean)
        Me.grpSubFields.Font = CType(resources.GetObject("grpSubFields.Font"), System.Drawing.Font)
        Me.grpSubFields.ImeMode = CType(resources.GetObject("grpSubFields.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpSubFields.Location = CType(resources.GetObject("grpSubFields.Location"), System.Drawing.Point)
        Me.grpSubFields.Name = "grpSubFields"
        Me.grpSubFields.RightToLeft = CType(resources.GetObject("grpSubFields.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpSubFields.Size = CType(resources.GetObject("grpSubFields.Size"), System.Drawing.Size)
        Me.grpSubFields.SupportThemes = False
        Me.grpSubFields.TabIndex = CType(resources.GetObject("grpSubFields.TabIndex"), Integer)
        Me.grpSubFields.Text = resources.GetString("grpSubFields.Text")
        Me.grpSubFields.Visible = CType(resources.GetObject("grpSubFields.Visible"), Boolean)
        '
        'ctlFieldTypeLocScript
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.optFieldType)
        Me.Controls.Add(Me.lblCreate)
        Me.Controls.Add(Me.grpSubFields)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlFieldTypeLocScript"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.TreeSubFields_Panel.ResumeLayout(False)
        CType(Me.TreeSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFieldType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSubFields.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
