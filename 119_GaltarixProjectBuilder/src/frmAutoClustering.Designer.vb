Partial Class frmAutoClustering
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblFileCount As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblClusterCount As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents MpsViewer1_Panel As System.Windows.Forms.Panel
    Friend WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAutoClustering))
        Me.ProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.lblFileCount = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblClusterCount = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.MpsViewer1_Panel = New System.Windows.Forms.Panel()
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.MpsViewer1_Panel.SuspendLayout()
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.AccessibleDescription = resources.GetString("ProgressBar1.AccessibleDescription")
        Me.ProgressBar1.AccessibleName = resources.GetString("ProgressBar1.AccessibleName")
        Me.ProgressBar1.Anchor = CType(resources.GetObject("ProgressBar1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackgroundImage = CType(resources.GetObject("ProgressBar1.BackgroundImage"), System.Drawing.Image)
        Me.ProgressBar1.Dock = CType(resources.GetObject("ProgressBar1.Dock"), System.Windows.Forms.DockStyle)
        Me.ProgressBar1.Enabled = CType(resources.GetObject("ProgressBar1.Enabled"), Boolean)
        Me.ProgressBar1.Font = CType(resources.GetObject("ProgressBar1.Font"), System.Drawing.Font)
        Me.ProgressBar1.ImeMode = CType(resources.GetObject("ProgressBar1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ProgressBar1.Location = CType(resources.GetObject("ProgressBar1.Location"), System.Drawing.Point)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeft = CType(resources.GetObject("ProgressBar1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ProgressBar1.Size = CType(resources.GetObject("ProgressBar1.Size"), System.Drawing.Size)
        Me.ProgressBar1.TabIndex = CType(resources.GetObject("ProgressBar1.TabIndex"), Integer)
        Me.ProgressBar1.Text = resources.GetString("ProgressBar1.Text")
        Me.ProgressBar1.Visible = CType(resources.GetObject("ProgressBar1.Visible"), Boolean)
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = resources.GetString("btnCancel.AccessibleDescription")
        Me.btnCancel.AccessibleName = resources.GetString("btnCancel.AccessibleName")
        Me.btnCancel.Anchor = CType(resources.GetObject("btnCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = CType(resources.GetObject("btnCancel.AutoSize"), Boolean)
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = CType(resources.GetObject("btnCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCancel.Enabled = CType(resources.GetObject("btnCancel.Enabled"), Boolean)
        Me.btnCancel.Font = CType(resources.GetObject("btnCancel.Font"), System.Drawing.Font)
        Me.btnCancel.ImeMode = CType(resources.GetObject("btnCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCancel.Location = CType(resources.GetObject("btnCancel.Location"), System.Drawing.Point)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = CType(resources.GetObject("btnCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCancel.Size = CType(resources.GetObject("btnCancel.Size"), System.Drawing.Size)
        Me.btnCancel.TabIndex = CType(resources.GetObject("btnCancel.TabIndex"), Integer)
        Me.btnCancel.Text = resources.GetString("btnCancel.Text")
        Me.btnCancel.Visible = CType(resources.GetObject("btnCancel.Visible"), Boolean)
        '
        'lblFileCount
        '
        Me.lblFileCount.AccessibleDescription = resources.GetString("lblFileCount.AccessibleDescription")
        Me.lblFileCount.AccessibleName = resources.GetString("lblFileCount.AccessibleName")
        Me.lblFileCount.Anchor = CType(resources.GetObject("lblFileCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblFileCount.AutoSize = CType(resources.GetObject("lblFileCount.AutoSize"), Boolean)
        Me.lblFileCount.Dock = CType(resources.GetObject("lblFileCount.Dock"), System.Windows.Forms.DockStyle)
        Me.lblFileCount.Enabled = CType(resources.GetObject("lblFileCount.Enabled"), Boolean)
        Me.lblFileCount.Font = CType(resources.GetObject("lblFileCount.Font"), System.Drawing.Font)
        Me.lblFileCount.Image = CType(resources.GetObject("lblFileCount.Image"), System.Drawing.Image)
        Me.lblFileCount.ImageAlign = CType(resources.GetObject("lblFileCount.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblFileCount.ImageIndex = CType(resources.GetObject("lblFileCount.ImageIndex"), Integer)
        Me.lblFileCount.ImeMode = CType(resources.GetObject("lblFileCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblFileCount.Location = CType(resources.GetObject("lblFileCount.Location"), System.Drawing.Point)
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.RightToLeft = CType(resources.GetObject("lblFileCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblFileCount.Size = CType(resources.GetObject("lblFileCount.Size"), System.Drawing.Size)
        Me.lblFileCount.TabIndex = CType(resources.GetObject("lblFileCount.TabIndex"), Integer)
        Me.lblFileCount.Text = resources.GetString("lblFileCount.Text")
        Me.lblFileCount.TextAlign = CType(resources.GetObject("lblFileCount.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblFileCount.Visible = CType(resources.GetObject("lblFileCount.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'lblClusterCount
        '
        Me.lblClusterCount.AccessibleDescription = resources.GetString("lblClusterCount.AccessibleDescription")
        Me.lblClusterCount.AccessibleName = resources.GetString("lblClusterCount.AccessibleName")
        Me.lblClusterCount.Anchor = CType(resources.GetObject("lblClusterCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblClusterCount.AutoSize = CType(resources.GetObject("lblClusterCount.AutoSize"), Boolean)
        Me.lblClusterCount.Dock = CType(resources.GetObject("lblClusterCount.Dock"), System.Windows.Forms.DockStyle)
        Me.lblClusterCount.Enabled = CType(resources.GetObject("lblClusterCount.Enabled"), Boolean)
        Me.lblClusterCount.Font = CType(resources.GetObject("lblClusterCount.Font"), System.Drawing.Font)
        Me.lblClusterCount.Image = CType(resources.GetObject("lblClusterCount.Image"), System.Drawing.Image)
        Me.lblClusterCount.ImageAlign = CType(resources.GetObject("lblClusterCount.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblClusterCount.ImageIndex = CType(resources.GetObject("lblClusterCount.ImageIndex"), Integer)
        Me.lblClusterCount.ImeMode = CType(resources.GetObject("lblClusterCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblClusterCount.Location = CType(resources.GetObject("lblClusterCount.Location"), System.Drawing.Point)
        Me.lblClusterCount.Name = "lblClusterCount"
        Me.lblClusterCount.RightToLeft = CType(resources.GetObject("lblClusterCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblClusterCount.Size = CType(resources.GetObject("lblClusterCount.Size"), System.Drawing.Size)
        Me.lblClusterCount.TabIndex = CType(resources.GetObject("lblClusterCount.TabIndex"), Integer)
        Me.lblClusterCount.Text = resources.GetString("lblClusterCount.Text")
        Me.lblClusterCount.TextAlign = CType(resources.GetObject("lblClusterCount.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblClusterCount.Visible = CType(resources.GetObject("lblClusterCount.Visible"), Boolean)
        '
        'lblFilename
        '
        Me.lblFilename.AccessibleDescription = resources.GetString("lblFilename.AccessibleDescription")
        Me.lblFilename.AccessibleName = resources.GetString("lblFilename.AccessibleName")
        Me.lblFilename.Anchor = CType(resources.GetObject("lblFilename.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblFilename.AutoSize = CType(resources.GetObject("lblFilename.AutoSize"), Boolean)
        Me.lblFilename.Dock = CType(resources.GetObject("lblFilename.Dock"), System.Windows.Forms.DockStyle)
        Me.lblFilename.Enabled = CType(resources.GetObject("lblFilename.Enabled"), Boolean)
        Me.lblFilename.Font = CType(resources.GetObject("lblFilename.Font"), System.Drawing.Font)
        Me.lblFilename.Image = CType(resources.GetObject("lblFilename.Image"), System.Drawing.Image)
        Me.lblFilename.ImageAlign = CType(resources.GetObject("lblFilename.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblFilename.ImageIndex = CType(resources.GetObject("lblFilename.ImageIndex"), Integer)
        Me.lblFilename.ImeMode = CType(resources.GetObject("lblFilename.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblFilename.Location = CType(resources.GetObject("lblFilename.Location"), System.Drawing.Point)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.RightToLeft = CType(resources.GetObject("lblFilename.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblFilename.Size = CType(resources.GetObject("lblFilename.Size"), System.Drawing.Size)
        Me.lblFilename.TabIndex = CType(resources.GetObject("lblFilename.TabIndex"), Integer)
        Me.lblFilename.Text = resources.GetString("lblFilename.Text")
        Me.lblFilename.TextAlign = CType(resources.GetObject("lblFilename.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblFilename.Visible = CType(resources.GetObject("lblFilename.Visible"), Boolean)
        '
        'MpsViewer1_Panel
        '
        Me.MpsViewer1_Panel.AccessibleDescription = resources.GetString("MpsViewer1_Panel.AccessibleDescription")
        Me.MpsViewer1_Panel.AccessibleName = resources.GetString("MpsViewer1_Panel.AccessibleName")
        Me.MpsViewer1_Panel.Anchor = CType(resources.GetObject("MpsViewer1_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.MpsViewer1_Panel.AutoScroll = CType(resources.GetObject("MpsViewer1_Panel.AutoScroll"), Boolean)
        Me.MpsViewer1_Panel.AutoScrollMargin = CType(resources.GetObject("MpsViewer1_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.MpsViewer1_Panel.AutoScrollMinSize = CType(resources.GetObject("MpsViewer1_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.MpsViewer1_Panel.BackgroundImage = CType(resources.GetObject("MpsViewer1_Panel.BackgroundImage"), System.Drawing.Image)
        Me.MpsViewer1_Panel.Controls.Add(Me.MpsViewer1)
        Me.MpsViewer1_Panel.Dock = CType(resources.GetObject("MpsViewer1_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.MpsViewer1_Panel.Enabled = CType(resources.GetObject("MpsViewer1_Panel.Enabled"), Boolean)
        Me.MpsViewer1_Panel.Font = CType(resources.GetObject("MpsViewer1_Panel.Font"), System.Drawing.Font)
        Me.MpsViewer1_Panel.ImeMode = CType(resources.GetObject("MpsViewer1_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.MpsViewer1_Panel.Location = CType(resources.GetObject("MpsViewer1_Panel.Location"), System.Drawing.Point)
        Me.MpsViewer1_Panel.Name = "MpsViewer1_Panel"
        Me.MpsViewer1_Panel.RightToLeft = CType(resources.GetObject("MpsViewer1_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.MpsViewer1_Panel.Size = CType(resources.GetObject("MpsViewer1_Panel.Size"), System.Drawing.Size)
        Me.MpsViewer1_Panel.TabIndex = CType(resources.GetObject("MpsViewer1_Panel.TabIndex"), Integer)
        Me.MpsViewer1_Panel.Text = resources.GetString("MpsViewer1_Panel.Text")
        Me.MpsViewer1_Panel.Visible = CType(resources.GetObject("MpsViewer1_Panel.Visible"), Boolean)
        '
        'MpsViewer1
        '
        Me.MpsViewer1.AccessibleDescription = resources.GetString("MpsViewer1.AccessibleDescription")
        Me.MpsViewer1.AccessibleName = resources.GetString("MpsViewer1.AccessibleName")
        Me.MpsViewer1.Anchor = CType(resources.GetObject("MpsViewer1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.MpsViewer1.BackgroundImage = CType(resources.GetObject("MpsViewer1.BackgroundImage"), System.Drawing.Image)
        Me.MpsViewer1.ContainingControl = Me
        Me.MpsViewer1.Dock = CType(resources.GetObject("MpsViewer1.Dock"), System.Windows.Forms.DockStyle)
        Me.MpsViewer1.Enabled = CType(resources.GetObject("MpsViewer1.Enabled"), Boolean)
        Me.MpsViewer1.Font = CType(resources.GetObject("MpsViewer1.Font"), System.Drawing.Font)
        Me.MpsViewer1.ImeMode = CType(resources.GetObject("MpsViewer1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.MpsViewer1.Location = CType(resources.GetObject("MpsViewer1.Location"), System.Drawing.Point)
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.MpsViewer1.OcxState = CType(resources.GetObject("MpsViewer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MpsViewer1.RightToLeft = CType(resources.GetObject("MpsViewer1.RightToLeft"), Boolean)
        Me.MpsViewer1.Size = CType(resources.GetObject("MpsViewer1.Size"), System.Drawing.Size)
        Me.MpsViewer1.TabIndex = CType(resources.GetObject("MpsViewer1.TabIndex"), Integer)
        Me.MpsViewer1.Text = resources.GetString("MpsViewer1.Text")
        Me.MpsViewer1.Visible = CType(resources.GetObject("MpsViewer1.Visible"), Boolean)
        '
        'frmAutoClustering
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.lblClusterCount)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFileCount)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.MpsViewer1_Panel)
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
        Me.Name = "frmAutoClustering"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.MpsViewer1_Panel.ResumeLayout(False)
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
