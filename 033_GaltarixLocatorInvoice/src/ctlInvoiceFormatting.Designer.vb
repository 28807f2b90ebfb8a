<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlInvoiceFormatting
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uceDateFormat As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uceDateDelimiter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents gbDateFormatting_Panel As System.Windows.Forms.Panel
    Friend WithEvents gbDateFormatting As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSample As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlInvoiceFormatting))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uceDateFormat = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uceDateDelimiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.gbDateFormatting_Panel = New System.Windows.Forms.Panel()
        Me.gbDateFormatting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblSample = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.uceDateFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceDateDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateFormatting_Panel.SuspendLayout()
        CType(Me.gbDateFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateFormatting.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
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
        'uceDateFormat
        '
        Me.uceDateFormat.AccessibleDescription = resources.GetString("uceDateFormat.AccessibleDescription")
        Me.uceDateFormat.AccessibleName = resources.GetString("uceDateFormat.AccessibleName")
        Me.uceDateFormat.Anchor = CType(resources.GetObject("uceDateFormat.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.uceDateFormat.BackgroundImage = CType(resources.GetObject("uceDateFormat.BackgroundImage"), System.Drawing.Image)
        Me.uceDateFormat.Dock = CType(resources.GetObject("uceDateFormat.Dock"), System.Windows.Forms.DockStyle)
        Me.uceDateFormat.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.uceDateFormat.Enabled = CType(resources.GetObject("uceDateFormat.Enabled"), Boolean)
        Me.uceDateFormat.Font = CType(resources.GetObject("uceDateFormat.Font"), System.Drawing.Font)
        Me.uceDateFormat.ImeMode = CType(resources.GetObject("uceDateFormat.ImeMode"), System.Windows.Forms.ImeMode)
        Me.uceDateFormat.Location = CType(resources.GetObject("uceDateFormat.Location"), System.Drawing.Point)
        Me.uceDateFormat.Name = "uceDateFormat"
        Me.uceDateFormat.RightToLeft = CType(resources.GetObject("uceDateFormat.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.uceDateFormat.Size = CType(resources.GetObject("uceDateFormat.Size"), System.Drawing.Size)
        Me.uceDateFormat.TabIndex = CType(resources.GetObject("uceDateFormat.TabIndex"), Integer)
        Me.uceDateFormat.Text = resources.GetString("uceDateFormat.Text")
        Me.uceDateFormat.Visible = CType(resources.GetObject("uceDateFormat.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'uceDateDelimiter
        '
        Me.uceDateDelimiter.AccessibleDescription = resources.GetString("uceDateDelimiter.AccessibleDescription")
        Me.uceDateDelimiter.AccessibleName = resources.GetString("uceDateDelimiter.AccessibleName")
        Me.uceDateDelimiter.Anchor = CType(resources.GetObject("uceDateDelimiter.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.uceDateDelimiter.BackgroundImage = CType(resources.GetObject("uceDateDelimiter.BackgroundImage"), System.Drawing.Image)
        Me.uceDateDelimiter.Dock = CType(resources.GetObject("uceDateDelimiter.Dock"), System.Windows.Forms.DockStyle)
        Me.uceDateDelimiter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.uceDateDelimiter.Enabled = CType(resources.GetObject("uceDateDelimiter.Enabled"), Boolean)
        Me.uceDateDelimiter.Font = CType(resources.GetObject("uceDateDelimiter.Font"), System.Drawing.Font)
        Me.uceDateDelimiter.ImeMode = CType(resources.GetObject("uceDateDelimiter.ImeMode"), System.Windows.Forms.ImeMode)
        Me.uceDateDelimiter.Location = CType(resources.GetObject("uceDateDelimiter.Location"), System.Drawing.Point)
        Me.uceDateDelimiter.Name = "uceDateDelimiter"
        Me.uceDateDelimiter.RightToLeft = CType(resources.GetObject("uceDateDelimiter.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.uceDateDelimiter.Size = CType(resources.GetObject("uceDateDelimiter.Size"), System.Drawing.Size)
        Me.uceDateDelimiter.TabIndex = CType(resources.GetObject("uceDateDelimiter.TabIndex"), Integer)
        Me.uceDateDelimiter.Text = resources.GetString("uceDateDelimiter.Text")
        Me.uceDateDelimiter.Visible = CType(resources.GetObject("uceDateDelimiter.Visible"), Boolean)
        '
        'gbDateFormatting_Panel
        '
        Me.gbDateFormatting_Panel.AccessibleDescription = resources.GetString("gbDateFormatting_Panel.AccessibleDescription")
        Me.gbDateFormatting_Panel.AccessibleName = resources.GetString("gbDateFormatting_Panel.AccessibleName")
        Me.gbDateFormatting_Panel.Anchor = CType(resources.GetObject("gbDateFormatting_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.gbDateFormatting_Panel.AutoScroll = CType(resources.GetObject("gbDateFormatting_Panel.AutoScroll"), Boolean)
        Me.gbDateFormatting_Panel.AutoScrollMargin = CType(resources.GetObject("gbDateFormatting_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.gbDateFormatting_Panel.AutoScrollMinSize = CType(resources.GetObject("gbDateFormatting_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.gbDateFormatting_Panel.BackgroundImage = CType(resources.GetObject("gbDateFormatting_Panel.BackgroundImage"), System.Drawing.Image)
        Me.gbDateFormatting_Panel.Controls.Add(Me.gbDateFormatting)
        Me.gbDateFormatting_Panel.Dock = CType(resources.GetObject("gbDateFormatting_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.gbDateFormatting_Panel.Enabled = CType(resources.GetObject("gbDateFormatting_Panel.Enabled"), Boolean)
        Me.gbDateFormatting_Panel.Font = CType(resources.GetObject("gbDateFormatting_Panel.Font"), System.Drawing.Font)
        Me.gbDateFormatting_Panel.ImeMode = CType(resources.GetObject("gbDateFormatting_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.gbDateFormatting_Panel.Location = CType(resources.GetObject("gbDateFormatting_Panel.Location"), System.Drawing.Point)
        Me.gbDateFormatting_Panel.Name = "gbDateFormatting_Panel"
        Me.gbDateFormatting_Panel.RightToLeft = CType(resources.GetObject("gbDateFormatting_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.gbDateFormatting_Panel.Size = CType(resources.GetObject("gbDateFormatting_Panel.Size"), System.Drawing.Size)
        Me.gbDateFormatting_Panel.TabIndex = CType(resources.GetObject("gbDateFormatting_Panel.TabIndex"), Integer)
        Me.gbDateFormatting_Panel.Text = resources.GetString("gbDateFormatting_Panel.Text")
        Me.gbDateFormatting_Panel.Visible = CType(resources.GetObject("gbDateFormatting_Panel.Visible"), Boolean)
        '
        'gbDateFormatting
        '
        Me.gbDateFormatting.AccessibleDescription = resources.GetString("gbDateFormatting.AccessibleDescription")
        Me.gbDateFormatting.AccessibleName = resources.GetString("gbDateFormatting.AccessibleName")
        Me.gbDateFormatting.Anchor = CType(resources.GetObject("gbDateFormatting.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.gbDateFormatting.BackgroundImage = CType(resources.GetObject("gbDateFormatting.BackgroundImage"), System.Drawing.Image)
        Me.gbDateFormatting.Controls.Add(Me.lblSample)
        Me.gbDateFormatting.Controls.Add(Me.Label3)
        Me.gbDateFormatting.Controls.Add(Me.Label1)
        Me.gbDateFormatting.Controls.Add(Me.uceDateFormat)
        Me.gbDateFormatting.Controls.Add(Me.uceDateDelimiter)
        Me.gbDateFormatting.Controls.Add(Me.Label2)
        Me.gbDateFormatting.Dock = CType(resources.GetObject("gbDateFormatting.Dock"), System.Windows.Forms.DockStyle)
        Me.gbDateFormatting.Enabled = CType(resources.GetObject("gbDateFormatting.Enabled"), Boolean)
        Me.gbDateFormatting.Font = CType(resources.GetObject("gbDateFormatting.Font"), System.Drawing.Font)
        Me.gbDateFormatting.ImeMode = CType(resources.GetObject("gbDateFormatting.ImeMode"), System.Windows.Forms.ImeMode)
        Me.gbDateFormatting.Location = CType(resources.GetObject("gbDateFormatting.Location"), System.Drawing.Point)
        Me.gbDateFormatting.Name = "gbDateFormatting"
        Me.gbDateFormatting.RightToLeft = CType(resources.GetObject("gbDateFormatting.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.gbDateFormatting.Size = CType(resources.GetObject("gbDateFormatting.Size"), System.Drawing.Size)
        Me.gbDateFormatting.SupportThemes = False
        Me.gbDateFormatting.TabIndex = CType(resources.GetObject("gbDateFormatting.TabIndex"), Integer)
        Me.gbDateFormatting.Text = resources.GetString("gbDateFormatting.Text")
        Me.gbDateFormatting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.gbDateFormatting.Visible = CType(resources.GetObject("gbDateFormatting.Visible"), Boolean)
        '
        'lblSample
        '
        Me.lblSample.AccessibleDescription = resources.GetString("lblSample.AccessibleDescription")
        Me.lblSample.AccessibleName = resources.GetString("lblSample.AccessibleName")
        Me.lblSample.Anchor = CType(resources.GetObject("lblSample.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblSample.AutoSize = CType(resources.GetObject("lblSample.AutoSize"), Boolean)
        Me.lblSample.BackColor = System.Drawing.Color.Transparent
        Me.lblSample.Dock = CType(resources.GetObject("lblSample.Dock"), System.Windows.Forms.DockStyle)
        Me.lblSample.Enabled = CType(resources.GetObject("lblSample.Enabled"), Boolean)
        Me.lblSample.Font = CType(resources.GetObject("lblSample.Font"), System.Drawing.Font)
        Me.lblSample.Image = CType(resources.GetObject("lblSample.Image"), System.Drawing.Image)
        Me.lblSample.ImageAlign = CType(resources.GetObject("lblSample.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblSample.ImageIndex = CType(resources.GetObject("lblSample.ImageIndex"), Integer)
        Me.lblSample.ImeMode = CType(resources.GetObject("lblSample.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblSample.Location = CType(resources.GetObject("lblSample.Location"), System.Drawing.Point)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.RightToLeft = CType(resources.GetObject("lblSample.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblSample.Size = CType(resources.GetObject("lblSample.Size"), System.Drawing.Size)
        Me.lblSample.TabIndex = CType(resources.GetObject("lblSample.TabIndex"), Integer)
        Me.lblSample.Text = resources.GetString("lblSample.Text")
        Me.lblSample.TextAlign = CType(resources.GetObject("lblSample.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblSample.Visible = CType(resources.GetObject("lblSample.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'ctlInvoiceFormatting
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.gbDateFormatting_Panel)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlInvoiceFormatting"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.uceDateFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceDateDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateFormatting_Panel.ResumeLayout(False)
        CType(Me.gbDateFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateFormatting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
