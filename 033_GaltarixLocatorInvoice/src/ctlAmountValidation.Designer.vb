Partial Class ctlAmountValidation
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uceValidationMethod As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlAmountValidation))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim CardAreaAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim HeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RowSelectorAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SelectedRowAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.uceValidationMethod = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.uceValidationMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.AccessibleDescription = resources.GetString("UltraGroupBox1.AccessibleDescription")
        Me.UltraGroupBox1.AccessibleName = resources.GetString("UltraGroupBox1.AccessibleName")
        Me.UltraGroupBox1.Anchor = CType(resources.GetObject("UltraGroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.BackgroundImage = CType(resources.GetObject("UltraGroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.UltraGroupBox1.Controls.Add(Me.uceValidationMethod)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Dock = CType(resources.GetObject("UltraGroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.UltraGroupBox1.Enabled = CType(resources.GetObject("UltraGroupBox1.Enabled"), Boolean)
        Me.UltraGroupBox1.Font = CType(resources.GetObject("UltraGroupBox1.Font"), System.Drawing.Font)
        Me.UltraGroupBox1.ImeMode = CType(resources.GetObject("UltraGroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UltraGroupBox1.Location = CType(resources.GetObject("UltraGroupBox1.Location"), System.Drawing.Point)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.RightToLeft = CType(resources.GetObject("UltraGroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UltraGroupBox1.Size = CType(resources.GetObject("UltraGroupBox1.Size"), System.Drawing.Size)
        Me.UltraGroupBox1.SupportThemes = False
        Me.UltraGroupBox1.TabIndex = CType(resources.GetObject("UltraGroupBox1.TabIndex"), Integer)
        Me.UltraGroupBox1.Text = resources.GetString("UltraGroupBox1.Text")
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox1.Visible = CType(resources.GetObject("UltraGroupBox1.Visible"), Boolean)
        '
        'uceValidationMethod
        '
        Me.uceValidationMethod.AccessibleDescription = resources.GetString("uceValidationMethod.AccessibleDescription")
        Me.uceValidationMethod.AccessibleName = resources.GetString("uceValidationMethod.AccessibleName")
        Me.uceValidationMethod.Anchor = CType(resources.GetObject("uceValidationMethod.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.uceValidationMethod.BackgroundImage = CType(resources.GetObject("uceValidationMethod.BackgroundImage"), System.Drawing.Image)
        Me.uceValidationMethod.Dock = CType(resources.GetObject("uceValidationMethod.Dock"), System.Windows.Forms.DockStyle)
        Me.uceValidationMethod.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.uceValidationMethod.Enabled = CType(resources.GetObject("uceValidationMethod.Enabled"), Boolean)
        Me.uceValidationMethod.Font = CType(resources.GetObject("uceValidationMethod.Font"), System.Drawing.Font)
        Me.uceValidationMethod.ImeMode = CType(resources.GetObject("uceValidationMethod.ImeMode"), System.Windows.Forms.ImeMode)
        Me.uceValidationMethod.Location = CType(resources.GetObject("uceValidationMethod.Location"), System.Drawing.Point)
        Me.uceValidationMethod.Name = "uceValidationMethod"
        Me.uceValidationMethod.RightToLeft = CType(resources.GetObject("uceValidationMethod.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.uceValidationMethod.Size = CType(resources.GetObject("uceValidationMethod.Size"), System.Drawing.Size)
        Me.uceValidationMethod.TabIndex = CType(resources.GetObject("uceValidationMethod.TabIndex"), Integer)
        Me.uceValidationMethod.Text = resources.GetString("uceValidationMethod.Text")
        Me.uceValidationMethod.Visible = CType(resources.GetObject("uceValidationMethod.Visible"), Boolean)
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
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.AccessibleDescription = resources.GetString("UltraGroupBox2.AccessibleDescription")
        Me.UltraGroupBox2.AccessibleName = resources.GetString("UltraGroupBox2.AccessibleName")
        Me.UltraGroupBox2.Anchor = CType(resources.GetObject("UltraGroupBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox2.BackgroundImage = CType(resources.GetObject("UltraGroupBox2.BackgroundImage"), System.Drawing.Image)
        Me.UltraGroupBox2.Controls.Add(Me.FieldGrid)
        Me.UltraGroupBox2.Dock = CType(resources.GetObject("UltraGroupBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.UltraGroupBox2.Enabled = CType(resources.GetObject("UltraGroupBox2.Enabled"), Boolean)
        Me.UltraGroupBox2.Font = CType(resources.GetObject("UltraGroupBox2.Font"), System.Drawing.Font)
        Me.UltraGroupBox2.ImeMode = CType(resources.GetObject("UltraGroupBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UltraGroupBox2.Location = CType(resources.GetObject("UltraGroupBox2.Location"), System.Drawing.Point)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.RightToLeft = CType(resources.GetObject("UltraGroupBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UltraGroupBox2.Size = CType(resources.GetObject("UltraGroupBox2.Size"), System.Drawing.Size)
        Me.UltraGroupBox2.SupportThemes = False
        Me.UltraGroupBox2.TabIndex = CType(resources.GetObject("UltraGroupBox2.TabIndex"), Integer)
        Me.UltraGroupBox2.Text = resources.GetString("UltraGroupBox2.Text")
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox2.Visible = CType(resources.GetObject("UltraGroupBox2.Visible"), Boolean)
        '
        'FieldGrid
        '
        Me.FieldGrid.AccessibleDescription = resources.GetString("FieldGrid.AccessibleDescription")
        Me.FieldGrid.AccessibleName = resources.GetString("FieldGrid.AccessibleName")
        Me.FieldGrid.Anchor = CType(resources.GetObject("FieldGrid.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FieldGrid.BackgroundImage = CType(resources.GetObject("FieldGrid.BackgroundImage"), System.Drawing.Image)
        Appearance5.BackColor = System.Drawing.Color.White
        Me.FieldGrid.DisplayLayout.Appearance = Appearance5
        Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridBand1.AddButtonCaption = resources.GetString("UltraGridBand1.AddButtonCaption")
        UltraGridBand1.AddButtonToolTipText = resources.GetString("UltraGridBand1.AddButtonToolTipText")
        UltraGridBand1.SummaryFooterCaption = resources.GetString("UltraGridBand1.SummaryFooterCaption")
        Me.FieldGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.FieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.FieldGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        CardAreaAppearance.BackColor = System.Drawing.Color.Transparent
        Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = CardAreaAppearance
        Me.FieldGrid.DisplayLayout.Override.FilterRowPrompt = resources.GetString("resource.FilterRowPrompt")
        Me.FieldGrid.DisplayLayout.Override.GroupByRowDescriptionMask = resources.GetString("resource.GroupByRowDescriptionMask")
        HeaderAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        HeaderAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        HeaderAppearance.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        HeaderAppearance.FontData.ItalicAsString = resources.GetString("resource.ItalicAsString")
        HeaderAppearance.FontData.Name = resources.GetString("resource.Name")
        HeaderAppearance.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        HeaderAppearance.FontData.StrikeoutAsString = resources.GetString("resource.StrikeoutAsString")
        HeaderAppearance.FontData.UnderlineAsString = resources.GetString("resource.UnderlineAsString")
        HeaderAppearance.ForeColor = System.Drawing.Color.White
        HeaderAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = HeaderAppearance
        Me.FieldGrid.DisplayLayout.Override.NullText = resources.GetString("resource.NullText")
        RowSelectorAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        RowSelectorAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        RowSelectorAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = RowSelectorAppearance
        Me.FieldGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.FieldGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        SelectedRowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        SelectedRowAppearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        SelectedRowAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = SelectedRowAppearance
        Me.FieldGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.FieldGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.FieldGrid.DisplayLayout.Override.TemplateAddRowPrompt = resources.GetString("resource.TemplateAddRowPrompt")
        Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FieldGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.FieldGrid.Dock = CType(resources.GetObject("FieldGrid.Dock"), System.Windows.Forms.DockStyle)
        Me.FieldGrid.Enabled = CType(resources.GetObject("FieldGrid.Enabled"), Boolean)
        Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.FieldGrid.Font = CType(resources.GetObject("FieldGrid.Font"), System.Drawing.Font)
        Me.FieldGrid.ImeMode = CType(resources.GetObject("FieldGrid.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FieldGrid.Location = CType(resources.GetObject("FieldGrid.Location"), System.Drawing.Point)
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.RightToLeft = CType(resources.GetObject("FieldGrid.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FieldGrid.Size = CType(resources.GetObject("FieldGrid.Size"), System.Drawing.Size)
        Me.FieldGrid.TabIndex = CType(resources.GetObject("FieldGrid.TabIndex"), Integer)
        Me.FieldGrid.Text = resources.GetString("FieldGrid.Text")
        Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnUpdate
        Me.FieldGrid.Visible = CType(resources.GetObject("FieldGrid.Visible"), Boolean)
        '
        'ctlAmountValidation
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlAmountValidation"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.uceValidationMethod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
