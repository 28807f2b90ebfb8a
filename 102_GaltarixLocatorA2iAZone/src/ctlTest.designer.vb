Partial Class ctlTest
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TreeAlternative As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents TreeAlternative_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbAlternatives As Infragistics.Win.Misc.UltraGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlTest))
        Me.TreeAlternative = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.TreeAlternative_Panel = New System.Windows.Forms.Panel
        Me.grbAlternatives = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.TreeAlternative, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeAlternative_Panel.SuspendLayout()
        CType(Me.grbAlternatives, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbAlternatives.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeAlternative
        '
        Me.TreeAlternative.AccessibleDescription = resources.GetString("TreeAlternative.AccessibleDescription")
        Me.TreeAlternative.AccessibleName = resources.GetString("TreeAlternative.AccessibleName")
        Me.TreeAlternative.Anchor = CType(resources.GetObject("TreeAlternative.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TreeAlternative.BackgroundImage = CType(resources.GetObject("TreeAlternative.BackgroundImage"), System.Drawing.Image)
        Me.TreeAlternative.ContainingControl = Me
        Me.TreeAlternative.Dock = CType(resources.GetObject("TreeAlternative.Dock"), System.Windows.Forms.DockStyle)
        Me.TreeAlternative.ImeMode = CType(resources.GetObject("TreeAlternative.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TreeAlternative.Location = CType(resources.GetObject("TreeAlternative.Location"), System.Drawing.Point)
        Me.TreeAlternative.Name = "TreeAlternative"
        Me.TreeAlternative.OcxState = CType(resources.GetObject("TreeAlternative.OcxState"), System.Windows.Forms.AxHost.State)
        Me.TreeAlternative.RightToLeft = CType(resources.GetObject("TreeAlternative.RightToLeft"), Boolean)
        Me.TreeAlternative.Size = CType(resources.GetObject("TreeAlternative.Size"), System.Drawing.Size)
        Me.TreeAlternative.TabIndex = CType(resources.GetObject("TreeAlternative.TabIndex"), Integer)
        Me.TreeAlternative.Text = resources.GetString("TreeAlternative.Text")
        Me.TreeAlternative.Visible = CType(resources.GetObject("TreeAlternative.Visible"), Boolean)
        '
        'TreeAlternative_Panel
        '
        Me.TreeAlternative_Panel.AccessibleDescription = resources.GetString("TreeAlternative_Panel.AccessibleDescription")
        Me.TreeAlternative_Panel.AccessibleName = resources.GetString("TreeAlternative_Panel.AccessibleName")
        Me.TreeAlternative_Panel.Anchor = CType(resources.GetObject("TreeAlternative_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TreeAlternative_Panel.AutoScroll = CType(resources.GetObject("TreeAlternative_Panel.AutoScroll"), Boolean)
        Me.TreeAlternative_Panel.AutoScrollMargin = CType(resources.GetObject("TreeAlternative_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.TreeAlternative_Panel.AutoScrollMinSize = CType(resources.GetObject("TreeAlternative_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.TreeAlternative_Panel.BackgroundImage = CType(resources.GetObject("TreeAlternative_Panel.BackgroundImage"), System.Drawing.Image)
        Me.TreeAlternative_Panel.Controls.Add(Me.TreeAlternative)
        Me.TreeAlternative_Panel.Dock = CType(resources.GetObject("TreeAlternative_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.TreeAlternative_Panel.Enabled = CType(resources.GetObject("TreeAlternative_Panel.Enabled"), Boolean)
        Me.TreeAlternative_Panel.Font = CType(resources.GetObject("TreeAlternative_Panel.Font"), System.Drawing.Font)
        Me.TreeAlternative_Panel.ImeMode = CType(resources.GetObject("TreeAlternative_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TreeAlternative_Panel.Location = CType(resources.GetObject("TreeAlternative_Panel.Location"), System.Drawing.Point)
        Me.TreeAlternative_Panel.Name = "TreeAlternative_Panel"
        Me.TreeAlternative_Panel.RightToLeft = CType(resources.GetObject("TreeAlternative_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TreeAlternative_Panel.Size = CType(resources.GetObject("TreeAlternative_Panel.Size"), System.Drawing.Size)
        Me.TreeAlternative_Panel.TabIndex = CType(resources.GetObject("TreeAlternative_Panel.TabIndex"), Integer)
        Me.TreeAlternative_Panel.Text = resources.GetString("TreeAlternative_Panel.Text")
        Me.TreeAlternative_Panel.Visible = CType(resources.GetObject("TreeAlternative_Panel.Visible"), Boolean)
        '
        'grbAlternatives
        '
        Me.grbAlternatives.AccessibleDescription = resources.GetString("grbAlternatives.AccessibleDescription")
        Me.grbAlternatives.AccessibleName = resources.GetString("grbAlternatives.AccessibleName")
        Me.grbAlternatives.Anchor = CType(resources.GetObject("grbAlternatives.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grbAlternatives.BackgroundImage = CType(resources.GetObject("grbAlternatives.BackgroundImage"), System.Drawing.Image)
        Me.grbAlternatives.Controls.Add(Me.TreeAlternative_Panel)
        Me.grbAlternatives.Dock = CType(resources.GetObject("grbAlternatives.Dock"), System.Windows.Forms.DockStyle)
        Me.grbAlternatives.Enabled = CType(resources.GetObject("grbAlternatives.Enabled"), Boolean)
        Me.grbAlternatives.Font = CType(resources.GetObject("grbAlternatives.Font"), System.Drawing.Font)
        Me.grbAlternatives.ImeMode = CType(resources.GetObject("grbAlternatives.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grbAlternatives.Location = CType(resources.GetObject("grbAlternatives.Location"), System.Drawing.Point)
        Me.grbAlternatives.Name = "grbAlternatives"
        Me.grbAlternatives.RightToLeft = CType(resources.GetObject("grbAlternatives.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grbAlternatives.Size = CType(resources.GetObject("grbAlternatives.Size"), System.Drawing.Size)
        Me.grbAlternatives.SupportThemes = False
        Me.grbAlternatives.TabIndex = CType(resources.GetObject("grbAlternatives.TabIndex"), Integer)
        Me.grbAlternatives.Text = resources.GetString("grbAlternatives.Text")
        Me.grbAlternatives.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.grbAlternatives.Visible = CType(resources.GetObject("grbAlternatives.Visible"), Boolean)
        '
        'ctlTest
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.grbAlternatives)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlTest"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.TreeAlternative, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeAlternative_Panel.ResumeLayout(False)
        CType(Me.grbAlternatives, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbAlternatives.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
