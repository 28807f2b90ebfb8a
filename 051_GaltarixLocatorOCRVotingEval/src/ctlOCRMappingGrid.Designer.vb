<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOCRMappingGrid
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

    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OCRMappingGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbMinConfLoc2 As Galtarix.Shared.TrackBar
    Friend WithEvents tbMinConfLoc1 As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConfLoc2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMinConfLoc1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents grpMinimalConfidence As Infragistics.Win.Misc.UltraGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlOCRMappingGrid))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Input Locator 1")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Input Locator 2")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Result Field")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.OCRMappingGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grpEvaluationType = New Infragistics.Win.Misc.UltraGroupBox
        Me.optEvaluationType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpMinimalConfidence = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbMinConfLoc2 = New Galtarix.Shared.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMinConfLoc1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinConfLoc2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbMinConfLoc1 = New Galtarix.Shared.TrackBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.OCRMappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEvaluationType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEvaluationType.SuspendLayout()
        CType(Me.optEvaluationType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMinimalConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMinimalConfidence.SuspendLayout()
        CType(Me.txtMinConfLoc1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinConfLoc2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.OCRMappingGrid)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'OCRMappingGrid
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.OCRMappingGrid.DisplayLayout.Appearance = Appearance2
        Me.OCRMappingGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 141
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 125
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 138
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.OCRMappingGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.OCRMappingGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.OCRMappingGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.OCRMappingGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.OCRMappingGrid.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance4.FontData.Name = resources.GetString("resource.Name")
        Appearance4.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.OCRMappingGrid.DisplayLayout.Override.HeaderAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.OCRMappingGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance5
        Me.OCRMappingGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.OCRMappingGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.OCRMappingGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance6
        Me.OCRMappingGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.OCRMappingGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.OCRMappingGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.OCRMappingGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.OCRMappingGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.OCRMappingGrid, "OCRMappingGrid")
        Me.OCRMappingGrid.Name = "OCRMappingGrid"
        '
        'grpEvaluationType
        '
        resources.ApplyResources(Me.grpEvaluationType, "grpEvaluationType")
        Me.grpEvaluationType.Controls.Add(Me.optEvaluationType)
        Me.grpEvaluationType.Name = "grpEvaluationType"
        Me.grpEvaluationType.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optEvaluationType
        '
        Appearance1.BackColorDisabled = System.Drawing.Color.Transparent
        Me.optEvaluationType.Appearance = Appearance1
        Me.optEvaluationType.BackColor = System.Drawing.Color.Transparent
        Me.optEvaluationType.BackColorInternal = System.Drawing.Color.Transparent
        Me.optEvaluationType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = 0
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = 1
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = 2
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optEvaluationType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optEvaluationType.ItemSpacingVertical = 4
        resources.ApplyResources(Me.optEvaluationType, "optEvaluationType")
        Me.optEvaluationType.Name = "optEvaluationType"
        Me.optEvaluationType.TextIndentation = 4
        '
        'grpMinimalConfidence
        '
        resources.ApplyResources(Me.grpMinimalConfidence, "grpMinimalConfidence")
        Me.grpMinimalConfidence.Controls.Add(Me.txtMinConfLoc2)
        Me.grpMinimalConfidence.Controls.Add(Me.tbMinConfLoc2)
        Me.grpMinimalConfidence.Controls.Add(Me.Label1)
        Me.grpMinimalConfidence.Controls.Add(Me.txtMinConfLoc1)
        Me.grpMinimalConfidence.Controls.Add(Me.tbMinConfLoc1)
        Me.grpMinimalConfidence.Controls.Add(Me.Label3)
        Me.grpMinimalConfidence.Name = "grpMinimalConfidence"
        Me.grpMinimalConfidence.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbMinConfLoc2
        '
        Me.tbMinConfLoc2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConfLoc2, "tbMinConfLoc2")
        Me.tbMinConfLoc2.LargeChange = 10
        Me.tbMinConfLoc2.Maximum = 100
        Me.tbMinConfLoc2.Name = "tbMinConfLoc2"
        Me.tbMinConfLoc2.TickFrequency = 10
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtMinConfLoc1
        '
        resources.ApplyResources(Me.txtMinConfLoc1, "txtMinConfLoc1")
        Me.txtMinConfLoc1.Name = "txtMinConfLoc1"
        '
        'txtMinConfLoc2
        '
        resources.ApplyResources(Me.txtMinConfLoc2, "txtMinConfLoc2")
        Me.txtMinConfLoc2.Name = "txtMinConfLoc2"
        '
        'tbMinConfLoc1
        '
        Me.tbMinConfLoc1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConfLoc1, "tbMinConfLoc1")
        Me.tbMinConfLoc1.LargeChange = 10
        Me.tbMinConfLoc1.Maximum = 100
        Me.tbMinConfLoc1.Name = "tbMinConfLoc1"
        Me.tbMinConfLoc1.TickFrequency = 10
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlOCRMappingGrid
        '
        Me.Controls.Add(Me.grpMinimalConfidence)
        Me.Controls.Add(Me.grpEvaluationType)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.MinimumSize = New System.Drawing.Size(445, 277)
        Me.Name = "ctlOCRMappingGrid"
        resources.ApplyResources(Me, "$this")
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.OCRMappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEvaluationType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEvaluationType.ResumeLayout(False)
        CType(Me.optEvaluationType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMinimalConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMinimalConfidence.ResumeLayout(False)
        Me.grpMinimalConfidence.PerformLayout()
        CType(Me.txtMinConfLoc1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinConfLoc2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpEvaluationType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optEvaluationType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
