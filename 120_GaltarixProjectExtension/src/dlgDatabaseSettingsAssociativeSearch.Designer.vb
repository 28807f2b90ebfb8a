<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDatabaseSettingsAssociativeSearch
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDatabaseSettingsAssociativeSearch))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.grbImportSource = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.txtImportFilename = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblImportFile = New System.Windows.Forms.Label()
        Me.chkAutoUpdate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFirstLineCaptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.grbColumnConfiguration = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gridColumns = New System.Windows.Forms.DataGridView()
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Search = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Filter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmbIdColumn = New System.Windows.Forms.ComboBox()
        Me.lblIdColumn = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.grbImportSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbImportSource.SuspendLayout()
        CType(Me.txtImportFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFirstLineCaptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbColumnConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbColumnConfiguration.SuspendLayout()
        CType(Me.gridColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnHelp.Appearance = Appearance4
        Me.btnHelp.Name = "btnHelp"
        Me.ToolTip1.SetToolTip(Me.btnHelp, resources.GetString("btnHelp.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.ToolTip1.SetToolTip(Me.btnOK, resources.GetString("btnOK.ToolTip"))
        '
        'grbImportSource
        '
        resources.ApplyResources(Me.grbImportSource, "grbImportSource")
        Me.grbImportSource.Controls.Add(Me.btnBrowse)
        Me.grbImportSource.Controls.Add(Me.txtImportFilename)
        Me.grbImportSource.Controls.Add(Me.lblImportFile)
        Me.grbImportSource.Controls.Add(Me.chkAutoUpdate)
        Me.grbImportSource.Controls.Add(Me.chkFirstLineCaptions)
        Me.grbImportSource.Name = "grbImportSource"
        Me.ToolTip1.SetToolTip(Me.grbImportSource, resources.GetString("grbImportSource.ToolTip"))
        Me.grbImportSource.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnBrowse.Appearance = Appearance3
        Me.btnBrowse.Name = "btnBrowse"
        Me.ToolTip1.SetToolTip(Me.btnBrowse, resources.GetString("btnBrowse.ToolTip"))
        '
        'txtImportFilename
        '
        resources.ApplyResources(Me.txtImportFilename, "txtImportFilename")
        Me.txtImportFilename.Name = "txtImportFilename"
        Me.txtImportFilename.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtImportFilename, resources.GetString("txtImportFilename.ToolTip"))
        '
        'lblImportFile
        '
        resources.ApplyResources(Me.lblImportFile, "lblImportFile")
        Me.lblImportFile.BackColor = System.Drawing.Color.Transparent
        Me.lblImportFile.Name = "lblImportFile"
        Me.ToolTip1.SetToolTip(Me.lblImportFile, resources.GetString("lblImportFile.ToolTip"))
        '
        'chkAutoUpdate
        '
        resources.ApplyResources(Me.chkAutoUpdate, "chkAutoUpdate")
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.ToolTip1.SetToolTip(Me.chkAutoUpdate, resources.GetString("chkAutoUpdate.ToolTip"))
        '
        'chkFirstLineCaptions
        '
        resources.ApplyResources(Me.chkFirstLineCaptions, "chkFirstLineCaptions")
        Me.chkFirstLineCaptions.BackColor = System.Drawing.Color.Transparent
        Me.chkFirstLineCaptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFirstLineCaptions.Name = "chkFirstLineCaptions"
        Me.ToolTip1.SetToolTip(Me.chkFirstLineCaptions, resources.GetString("chkFirstLineCaptions.ToolTip"))
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'grbColumnConfiguration
        '
        resources.ApplyResources(Me.grbColumnConfiguration, "grbColumnConfiguration")
        Me.grbColumnConfiguration.Controls.Add(Me.gridColumns)
        Me.grbColumnConfiguration.Controls.Add(Me.cmbIdColumn)
        Me.grbColumnConfiguration.Controls.Add(Me.lblIdColumn)
        Me.grbColumnConfiguration.Name = "grbColumnConfiguration"
        Me.ToolTip1.SetToolTip(Me.grbColumnConfiguration, resources.GetString("grbColumnConfiguration.ToolTip"))
        Me.grbColumnConfiguration.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'gridColumns
        '
        resources.ApplyResources(Me.gridColumns, "gridColumns")
        Me.gridColumns.AllowUserToAddRows = False
        Me.gridColumns.AllowUserToDeleteRows = False
        Me.gridColumns.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnName, Me.Search, Me.Filter})
        Me.gridColumns.Name = "gridColumns"
        Me.gridColumns.RowHeadersVisible = False
        Me.gridColumns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ToolTip1.SetToolTip(Me.gridColumns, resources.GetString("gridColumns.ToolTip"))
        '
        'ColumnName
        '
        resources.ApplyResources(Me.ColumnName, "ColumnName")
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.ReadOnly = True
        '
        'Search
        '
        Me.Search.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Search, "Search")
        Me.Search.Name = "Search"
        '
        'Filter
        '
        resources.ApplyResources(Me.Filter, "Filter")
        Me.Filter.Name = "Filter"
        '
        'cmbIdColumn
        '
        resources.ApplyResources(Me.cmbIdColumn, "cmbIdColumn")
        Me.cmbIdColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdColumn.FormattingEnabled = True
        Me.cmbIdColumn.Name = "cmbIdColumn"
        Me.ToolTip1.SetToolTip(Me.cmbIdColumn, resources.GetString("cmbIdColumn.ToolTip"))
        '
        'lblIdColumn
        '
        resources.ApplyResources(Me.lblIdColumn, "lblIdColumn")
        Me.lblIdColumn.BackColor = System.Drawing.Color.Transparent
        Me.lblIdColumn.Name = "lblIdColumn"
        Me.ToolTip1.SetToolTip(Me.lblIdColumn, resources.GetString("lblIdColumn.ToolTip"))
        '
        'dlgDatabaseSettingsAssociativeSearch
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grbColumnConfiguration)
        Me.Controls.Add(Me.grbImportSource)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDatabaseSettingsAssociativeSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.grbImportSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbImportSource.ResumeLayout(False)
        Me.grbImportSource.PerformLayout()
        CType(Me.txtImportFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFirstLineCaptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbColumnConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbColumnConfiguration.ResumeLayout(False)
        CType(Me.gridColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grbImportSource As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFirstLineCaptions As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportFilename As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grbColumnConfiguration As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbIdColumn As System.Windows.Forms.ComboBox
    Friend WithEvents lblIdColumn As System.Windows.Forms.Label
    Friend WithEvents gridColumns As System.Windows.Forms.DataGridView
    Friend WithEvents chkAutoUpdate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblImportFile As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Search As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Filter As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
