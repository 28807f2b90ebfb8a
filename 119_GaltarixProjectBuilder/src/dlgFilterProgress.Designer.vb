Partial Class dlgFilterProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents prbFilter As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents label1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgFilterProgress))
        Me.prbFilter = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'prbFilter
        '
        Me.prbFilter.AccessibleDescription = resources.GetString("prbFilter.AccessibleDescription")
        Me.prbFilter.AccessibleName = resources.GetString("prbFilter.AccessibleName")
        Me.prbFilter.Anchor = CType(resources.GetObject("prbFilter.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.prbFilter.BackgroundImage = CType(resources.GetObject("prbFilter.BackgroundImage"), System.Drawing.Image)
        Me.prbFilter.Dock = CType(resources.GetObject("prbFilter.Dock"), System.Windows.Forms.DockStyle)
        Me.prbFilter.Enabled = CType(resources.GetObject("prbFilter.Enabled"), Boolean)
        Me.prbFilter.Font = CType(resources.GetObject("prbFilter.Font"), System.Drawing.Font)
        Me.prbFilter.ImeMode = CType(resources.GetObject("prbFilter.ImeMode"), System.Windows.Forms.ImeMode)
        Me.prbFilter.Location = CType(resources.GetObject("prbFilter.Location"), System.Drawing.Point)
        Me.prbFilter.Name = "prbFilter"
        Me.prbFilter.RightToLeft = CType(resources.GetObject("prbFilter.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.prbFilter.Size = CType(resources.GetObject("prbFilter.Size"), System.Drawing.Size)
        Me.prbFilter.TabIndex = CType(resources.GetObject("prbFilter.TabIndex"), Integer)
        Me.prbFilter.Text = resources.GetString("prbFilter.Text")
        Me.prbFilter.Visible = CType(resources.GetObject("prbFilter.Visible"), Boolean)
        '
        'Cancel
        '
        Me.Cancel.AccessibleDescription = resources.GetString("Cancel.AccessibleDescription")
        Me.Cancel.AccessibleName = resources.GetString("Cancel.AccessibleName")
        Me.Cancel.Anchor = CType(resources.GetObject("Cancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackgroundImage = CType(resources.GetObject("Cancel.BackgroundImage"), System.Drawing.Image)
        Me.Cancel.Dock = CType(resources.GetObject("Cancel.Dock"), System.Windows.Forms.DockStyle)
        Me.Cancel.Enabled = CType(resources.GetObject("Cancel.Enabled"), Boolean)
        Me.Cancel.Font = CType(resources.GetObject("Cancel.Font"), System.Drawing.Font)
        Me.Cancel.ImeMode = CType(resources.GetObject("Cancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Cancel.Location = CType(resources.GetObject("Cancel.Location"), System.Drawing.Point)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = CType(resources.GetObject("Cancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Cancel.Size = CType(resources.GetObject("Cancel.Size"), System.Drawing.Size)
        Me.Cancel.TabIndex = CType(resources.GetObject("Cancel.TabIndex"), Integer)
        Me.Cancel.Text = resources.GetString("Cancel.Text")
        Me.Cancel.Visible = CType(resources.GetObject("Cancel.Visible"), Boolean)
        '
        'label1
        '
        Me.label1.AccessibleDescription = resources.GetString("label1.AccessibleDescription")
        Me.label1.AccessibleName = resources.GetString("label1.AccessibleName")
        Me.label1.Anchor = CType(resources.GetObject("label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.label1.AutoSize = CType(resources.GetObject("label1.AutoSize"), Boolean)
        Me.label1.Dock = CType(resources.GetObject("label1.Dock"), System.Windows.Forms.DockStyle)
        Me.label1.Enabled = CType(resources.GetObject("label1.Enabled"), Boolean)
        Me.label1.Font = CType(resources.GetObject("label1.Font"), System.Drawing.Font)
        Me.label1.Image = CType(resources.GetObject("label1.Image"), System.Drawing.Image)
        Me.label1.ImageAlign = CType(resources.GetObject("label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.label1.ImageIndex = CType(resources.GetObject("label1.ImageIndex"), Integer)
        Me.label1.ImeMode = CType(resources.GetObject("label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.label1.Location = CType(resources.GetObject("label1.Location"), System.Drawing.Point)
        Me.label1.Name = "label1"
        Me.label1.RightToLeft = CType(resources.GetObject("label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.label1.Size = CType(resources.GetObject("label1.Size"), System.Drawing.Size)
        Me.label1.TabIndex = CType(resources.GetObject("label1.TabIndex"), Integer)
        Me.label1.Text = resources.GetString("label1.Text")
        Me.label1.TextAlign = CType(resources.GetObject("label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.label1.Visible = CType(resources.GetObject("label1.Visible"), Boolean)
        '
        'dlgFilterProgress
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.prbFilter)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "dlgFilterProgress"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub
End Class
