<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLocalization
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocalization))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Language")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LanguageID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Installed")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Language")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("LanguageID")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Installed")
        Me.grpProjectLanguages = New Infragistics.Win.Misc.UltraGroupBox
        Me.uceDesignLanguage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.gridProjectLanguagesPanel = New System.Windows.Forms.Panel
        Me.gridProjectLanguages = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.lblDesignLanguage = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.panelLocalization = New System.Windows.Forms.TableLayoutPanel
        Me.pnlButtons = New System.Windows.Forms.Panel
        CType(Me.grpProjectLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProjectLanguages.SuspendLayout()
        CType(Me.uceDesignLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gridProjectLanguagesPanel.SuspendLayout()
        CType(Me.gridProjectLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLocalization.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProjectLanguages
        '
        resources.ApplyResources(Me.grpProjectLanguages, "grpProjectLanguages")
        Me.grpProjectLanguages.Controls.Add(Me.uceDesignLanguage)
        Me.grpProjectLanguages.Controls.Add(Me.gridProjectLanguagesPanel)
        Me.grpProjectLanguages.Controls.Add(Me.lblDesignLanguage)
        Me.grpProjectLanguages.Name = "grpProjectLanguages"
        Me.grpProjectLanguages.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'uceDesignLanguage
        '
        resources.ApplyResources(Me.uceDesignLanguage, "uceDesignLanguage")
        Me.uceDesignLanguage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.uceDesignLanguage.Name = "uceDesignLanguage"
        '
        'gridProjectLanguagesPanel
        '
        resources.ApplyResources(Me.gridProjectLanguagesPanel, "gridProjectLanguagesPanel")
        Me.gridProjectLanguagesPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridProjectLanguagesPanel.Controls.Add(Me.gridProjectLanguages)
        Me.gridProjectLanguagesPanel.Name = "gridProjectLanguagesPanel"
        '
        'gridProjectLanguages
        '
        Me.gridProjectLanguages.DataSource = Me.UltraDataSource1
        Appearance12.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.gridProjectLanguages.DisplayLayout.Appearance = Appearance12
        Me.gridProjectLanguages.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 293
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.TabStop = False
        UltraGridColumn2.Width = 107
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.TabStop = False
        UltraGridColumn3.Width = 202
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.gridProjectLanguages.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.gridProjectLanguages.DisplayLayout.MaxColScrollRegions = 1
        Me.gridProjectLanguages.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        Me.gridProjectLanguages.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Me.gridProjectLanguages.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        Appearance14.ForeColor = System.Drawing.Color.White
        Appearance14.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.gridProjectLanguages.DisplayLayout.Override.HeaderAppearance = Appearance14
        Me.gridProjectLanguages.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        Me.gridProjectLanguages.DisplayLayout.Override.RowSelectorAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        Me.gridProjectLanguages.DisplayLayout.Override.SelectedRowAppearance = Appearance16
        Me.gridProjectLanguages.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gridProjectLanguages.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gridProjectLanguages.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        resources.ApplyResources(Me.gridProjectLanguages, "gridProjectLanguages")
        Me.gridProjectLanguages.Name = "gridProjectLanguages"
        Me.gridProjectLanguages.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChange
        '
        'UltraDataSource1
        '
        UltraDataColumn2.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
        UltraDataColumn3.DataType = GetType(Boolean)
        UltraDataColumn3.DefaultValue = False
        UltraDataColumn3.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3})
        '
        'lblDesignLanguage
        '
        resources.ApplyResources(Me.lblDesignLanguage, "lblDesignLanguage")
        Me.lblDesignLanguage.BackColor = System.Drawing.Color.Transparent
        Me.lblDesignLanguage.Name = "lblDesignLanguage"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'panelLocalization
        '
        resources.ApplyResources(Me.panelLocalization, "panelLocalization")
        Me.panelLocalization.Controls.Add(Me.pnlButtons, 1, 0)
        Me.panelLocalization.Controls.Add(Me.grpProjectLanguages, 0, 0)
        Me.panelLocalization.Name = "panelLocalization"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnUpdate)
        Me.pnlButtons.Controls.Add(Me.btnAdd)
        Me.pnlButtons.Controls.Add(Me.btnDelete)
        resources.ApplyResources(Me.pnlButtons, "pnlButtons")
        Me.pnlButtons.Name = "pnlButtons"
        '
        'ctlLocalization
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelLocalization)
        Me.Name = "ctlLocalization"
        CType(Me.grpProjectLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProjectLanguages.ResumeLayout(False)
        Me.grpProjectLanguages.PerformLayout()
        CType(Me.uceDesignLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gridProjectLanguagesPanel.ResumeLayout(False)
        CType(Me.gridProjectLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLocalization.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProjectLanguages As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gridProjectLanguagesPanel As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents gridProjectLanguages As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents lblDesignLanguage As System.Windows.Forms.Label
    Friend WithEvents uceDesignLanguage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents panelLocalization As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel


End Class
