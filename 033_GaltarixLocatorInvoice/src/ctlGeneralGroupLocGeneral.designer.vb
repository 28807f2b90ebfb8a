<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class ctlGeneralGroupLocGeneral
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneralGroupLocGeneral))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 2")
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.ugSubFieldParent = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ugSubFieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.dsSubFields = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.cmbFormatters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbValMethods = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.gbxResults = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbMinConf = New Galtarix.Shared.TrackBar()
        Me.txtMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrorProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ugSubFieldParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugSubFieldParent.SuspendLayout()
        CType(Me.ugSubFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFormatters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbValMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults.SuspendLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'ugSubFieldParent
        '
        resources.ApplyResources(Me.ugSubFieldParent, "ugSubFieldParent")
        Me.ugSubFieldParent.Controls.Add(Me.ugSubFieldGrid)
        Me.ugSubFieldParent.Name = "ugSubFieldParent"
        Me.ugSubFieldParent.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ugSubFieldGrid
        '
        Me.ugSubFieldGrid.DataSource = Me.dsSubFields
        Me.ugSubFieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 135
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 140
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 182
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.ugSubFieldGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.ugSubFieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugSubFieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.WithinBand
        Me.ugSubFieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.WithinBand
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.ugSubFieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Me.ugSubFieldGrid.DisplayLayout.Override.FixedRowIndicator = Infragistics.Win.UltraWinGrid.FixedRowIndicator.Button
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance5.FontData, "Appearance6.FontData")
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Appearance5.ForceApplyResources = "FontData"
        Me.ugSubFieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance5
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance7
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance4
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.ugSubFieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugSubFieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.ugSubFieldGrid, "ugSubFieldGrid")
        Me.ugSubFieldGrid.Name = "ugSubFieldGrid"
        '
        'dsSubFields
        '
        Me.dsSubFields.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3})
        '
        'cmbFormatters
        '
        resources.ApplyResources(Me.cmbFormatters, "cmbFormatters")
        Me.cmbFormatters.Name = "cmbFormatters"
        '
        'cmbValMethods
        '
        resources.ApplyResources(Me.cmbValMethods, "cmbValMethods")
        Me.cmbValMethods.Name = "cmbValMethods"
        '
        'gbxResults
        '
        resources.ApplyResources(Me.gbxResults, "gbxResults")
        Me.gbxResults.Controls.Add(Me.tbMinConf)
        Me.gbxResults.Controls.Add(Me.txtMinConf)
        Me.gbxResults.Controls.Add(Me.Label1)
        Me.gbxResults.Name = "gbxResults"
        Me.gbxResults.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'tbMinConf
        '
        Me.tbMinConf.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConf, "tbMinConf")
        Me.tbMinConf.LargeChange = 10
        Me.tbMinConf.Maximum = 100
        Me.tbMinConf.Name = "tbMinConf"
        Me.tbMinConf.TickFrequency = 10
        '
        'txtMinConf
        '
        resources.ApplyResources(Me.txtMinConf, "txtMinConf")
        Me.txtMinConf.Name = "txtMinConf"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ErrorProvider2
        '
        Me.ErrorProvider2.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider2, "ErrorProvider2")
        '
        'ctlGeneralGroupLocGeneral
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxResults)
        Me.Controls.Add(Me.cmbValMethods)
        Me.Controls.Add(Me.cmbFormatters)
        Me.Controls.Add(Me.ugSubFieldParent)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDelete)
        Me.Name = "ctlGeneralGroupLocGeneral"
        CType(Me.ugSubFieldParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugSubFieldParent.ResumeLayout(False)
        CType(Me.ugSubFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFormatters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbValMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults.ResumeLayout(False)
        Me.gbxResults.PerformLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents ugSubFieldParent As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ugSubFieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dsSubFields As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents cmbFormatters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbValMethods As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents gbxResults As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ErrorProvider2 As System.Windows.Forms.ErrorProvider

End Class
