<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgRemoteFuzzyDBSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgRemoteFuzzyDBSettings))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtDelChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAdditionalDel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkConvToLCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.lblHostName = New System.Windows.Forms.Label()
        Me.gbStringSubst = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgSubstitution = New System.Windows.Forms.DataGridView()
        Me.Column_SearchText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_ReplacementText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbFieldNames = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgFields = New System.Windows.Forms.DataGridView()
        Me.gbImportSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbSpaceInCharactersToIgnore = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbSpaceInWordSeperators = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbTabInWordSeperators = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudPort = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbDatabaseName = New System.Windows.Forms.ComboBox()
        Me.lblDatabaseName = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ssLblOne = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssLblDebug = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssLblAltHosts = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CredentialsButton = New Infragistics.Win.Misc.UltraButton()
        Me.btaAltHosts = New Infragistics.Win.Misc.UltraButton()
        Me.cmbHostname = New System.Windows.Forms.ComboBox()
        Me.btnServerDiscovery = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbStringSubst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStringSubst.SuspendLayout()
        CType(Me.dgSubstitution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFieldNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFieldNames.SuspendLayout()
        CType(Me.dgFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbImportSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbImportSettings.SuspendLayout()
        CType(Me.cbSpaceInCharactersToIgnore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSpaceInWordSeperators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTabInWordSeperators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDelChars
        '
        resources.ApplyResources(Me.txtDelChars, "txtDelChars")
        Me.txtDelChars.Name = "txtDelChars"
        Me.txtDelChars.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtDelChars, resources.GetString("txtDelChars.ToolTip"))
        '
        'txtAdditionalDel
        '
        resources.ApplyResources(Me.txtAdditionalDel, "txtAdditionalDel")
        Me.txtAdditionalDel.Name = "txtAdditionalDel"
        Me.txtAdditionalDel.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtAdditionalDel, resources.GetString("txtAdditionalDel.ToolTip"))
        '
        'chkConvToLCase
        '
        resources.ApplyResources(Me.chkConvToLCase, "chkConvToLCase")
        Me.chkConvToLCase.BackColor = System.Drawing.Color.Transparent
        Me.chkConvToLCase.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConvToLCase.Checked = True
        Me.chkConvToLCase.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkConvToLCase.Name = "chkConvToLCase"
        Me.chkConvToLCase.ThreeState = True
        Me.ToolTip1.SetToolTip(Me.chkConvToLCase, resources.GetString("chkConvToLCase.ToolTip"))
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Bottom
        resources.ApplyResources(Appearance1, "Appearance1")
        Me.btnHelp.Appearance = Appearance1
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
        Me.btnOK.Name = "btnOK"
        Me.ToolTip1.SetToolTip(Me.btnOK, resources.GetString("btnOK.ToolTip"))
        '
        'lblHostName
        '
        resources.ApplyResources(Me.lblHostName, "lblHostName")
        Me.lblHostName.BackColor = System.Drawing.SystemColors.Window
        Me.lblHostName.Name = "lblHostName"
        Me.ToolTip1.SetToolTip(Me.lblHostName, resources.GetString("lblHostName.ToolTip"))
        '
        'gbStringSubst
        '
        resources.ApplyResources(Me.gbStringSubst, "gbStringSubst")
        Me.gbStringSubst.Controls.Add(Me.dgSubstitution)
        Me.gbStringSubst.Name = "gbStringSubst"
        Me.ToolTip1.SetToolTip(Me.gbStringSubst, resources.GetString("gbStringSubst.ToolTip"))
        Me.gbStringSubst.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'dgSubstitution
        '
        resources.ApplyResources(Me.dgSubstitution, "dgSubstitution")
        Me.dgSubstitution.AllowUserToAddRows = False
        Me.dgSubstitution.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSubstitution.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgSubstitution.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSubstitution.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_SearchText, Me.Column_ReplacementText})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSubstitution.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgSubstitution.Name = "dgSubstitution"
        Me.dgSubstitution.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSubstitution.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgSubstitution.RowHeadersVisible = False
        Me.ToolTip1.SetToolTip(Me.dgSubstitution, resources.GetString("dgSubstitution.ToolTip"))
        '
        'Column_SearchText
        '
        Me.Column_SearchText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_SearchText, "Column_SearchText")
        Me.Column_SearchText.Name = "Column_SearchText"
        Me.Column_SearchText.ReadOnly = True
        Me.Column_SearchText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_ReplacementText
        '
        Me.Column_ReplacementText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column_ReplacementText, "Column_ReplacementText")
        Me.Column_ReplacementText.Name = "Column_ReplacementText"
        Me.Column_ReplacementText.ReadOnly = True
        Me.Column_ReplacementText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'gbFieldNames
        '
        resources.ApplyResources(Me.gbFieldNames, "gbFieldNames")
        Me.gbFieldNames.Controls.Add(Me.dgFields)
        Me.gbFieldNames.Name = "gbFieldNames"
        Me.ToolTip1.SetToolTip(Me.gbFieldNames, resources.GetString("gbFieldNames.ToolTip"))
        Me.gbFieldNames.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'dgFields
        '
        resources.ApplyResources(Me.dgFields, "dgFields")
        Me.dgFields.AllowUserToAddRows = False
        Me.dgFields.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFields.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgFields.Name = "dgFields"
        Me.dgFields.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFields.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgFields.RowHeadersVisible = False
        Me.ToolTip1.SetToolTip(Me.dgFields, resources.GetString("dgFields.ToolTip"))
        '
        'gbImportSettings
        '
        resources.ApplyResources(Me.gbImportSettings, "gbImportSettings")
        Me.gbImportSettings.Controls.Add(Me.cbSpaceInCharactersToIgnore)
        Me.gbImportSettings.Controls.Add(Me.Label6)
        Me.gbImportSettings.Controls.Add(Me.Label5)
        Me.gbImportSettings.Controls.Add(Me.cbSpaceInWordSeperators)
        Me.gbImportSettings.Controls.Add(Me.cbTabInWordSeperators)
        Me.gbImportSettings.Controls.Add(Me.txtDelChars)
        Me.gbImportSettings.Controls.Add(Me.Label4)
        Me.gbImportSettings.Controls.Add(Me.txtAdditionalDel)
        Me.gbImportSettings.Controls.Add(Me.Label3)
        Me.gbImportSettings.Controls.Add(Me.chkConvToLCase)
        Me.gbImportSettings.Name = "gbImportSettings"
        Me.ToolTip1.SetToolTip(Me.gbImportSettings, resources.GetString("gbImportSettings.ToolTip"))
        Me.gbImportSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cbSpaceInCharactersToIgnore
        '
        resources.ApplyResources(Me.cbSpaceInCharactersToIgnore, "cbSpaceInCharactersToIgnore")
        Me.cbSpaceInCharactersToIgnore.BackColor = System.Drawing.Color.Transparent
        Me.cbSpaceInCharactersToIgnore.BackColorInternal = System.Drawing.Color.Transparent
        Me.cbSpaceInCharactersToIgnore.Name = "cbSpaceInCharactersToIgnore"
        Me.cbSpaceInCharactersToIgnore.ThreeState = True
        Me.ToolTip1.SetToolTip(Me.cbSpaceInCharactersToIgnore, resources.GetString("cbSpaceInCharactersToIgnore.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'cbSpaceInWordSeperators
        '
        resources.ApplyResources(Me.cbSpaceInWordSeperators, "cbSpaceInWordSeperators")
        Me.cbSpaceInWordSeperators.BackColor = System.Drawing.Color.Transparent
        Me.cbSpaceInWordSeperators.BackColorInternal = System.Drawing.Color.Transparent
        Me.cbSpaceInWordSeperators.Name = "cbSpaceInWordSeperators"
        Me.cbSpaceInWordSeperators.ThreeState = True
        Me.ToolTip1.SetToolTip(Me.cbSpaceInWordSeperators, resources.GetString("cbSpaceInWordSeperators.ToolTip"))
        '
        'cbTabInWordSeperators
        '
        resources.ApplyResources(Me.cbTabInWordSeperators, "cbTabInWordSeperators")
        Me.cbTabInWordSeperators.BackColor = System.Drawing.Color.Transparent
        Me.cbTabInWordSeperators.BackColorInternal = System.Drawing.Color.Transparent
        Me.cbTabInWordSeperators.Name = "cbTabInWordSeperators"
        Me.cbTabInWordSeperators.ThreeState = True
        Me.ToolTip1.SetToolTip(Me.cbTabInWordSeperators, resources.GetString("cbTabInWordSeperators.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'nudPort
        '
        resources.ApplyResources(Me.nudPort, "nudPort")
        Me.nudPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudPort.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudPort.Name = "nudPort"
        Me.ToolTip1.SetToolTip(Me.nudPort, resources.GetString("nudPort.ToolTip"))
        Me.nudPort.Value = New Decimal(New Integer() {22000, 0, 0, 0})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'cbDatabaseName
        '
        resources.ApplyResources(Me.cbDatabaseName, "cbDatabaseName")
        Me.cbDatabaseName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDatabaseName.FormattingEnabled = True
        Me.cbDatabaseName.Name = "cbDatabaseName"
        Me.ToolTip1.SetToolTip(Me.cbDatabaseName, resources.GetString("cbDatabaseName.ToolTip"))
        '
        'lblDatabaseName
        '
        resources.ApplyResources(Me.lblDatabaseName, "lblDatabaseName")
        Me.lblDatabaseName.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatabaseName.Name = "lblDatabaseName"
        Me.ToolTip1.SetToolTip(Me.lblDatabaseName, resources.GetString("lblDatabaseName.ToolTip"))
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssLblOne, Me.ssLblDebug, Me.ssLblAltHosts})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.SizingGrip = False
        Me.ToolTip1.SetToolTip(Me.StatusStrip1, resources.GetString("StatusStrip1.ToolTip"))
        '
        'ssLblOne
        '
        resources.ApplyResources(Me.ssLblOne, "ssLblOne")
        Me.ssLblOne.Name = "ssLblOne"
        '
        'ssLblDebug
        '
        resources.ApplyResources(Me.ssLblDebug, "ssLblDebug")
        Me.ssLblDebug.Name = "ssLblDebug"
        Me.ssLblDebug.Spring = True
        '
        'ssLblAltHosts
        '
        resources.ApplyResources(Me.ssLblAltHosts, "ssLblAltHosts")
        Me.ssLblAltHosts.Name = "ssLblAltHosts"
        '
        'btnConnect
        '
        resources.ApplyResources(Me.btnConnect, "btnConnect")
        Me.btnConnect.Name = "btnConnect"
        Me.ToolTip1.SetToolTip(Me.btnConnect, resources.GetString("btnConnect.ToolTip"))
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.CredentialsButton)
        Me.UltraGroupBox1.Controls.Add(Me.btaAltHosts)
        Me.UltraGroupBox1.Controls.Add(Me.cmbHostname)
        Me.UltraGroupBox1.Controls.Add(Me.btnServerDiscovery)
        Me.UltraGroupBox1.Controls.Add(Me.btnConnect)
        Me.UltraGroupBox1.Controls.Add(Me.lblHostName)
        Me.UltraGroupBox1.Controls.Add(Me.lblDatabaseName)
        Me.UltraGroupBox1.Controls.Add(Me.nudPort)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.cbDatabaseName)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.ToolTip1.SetToolTip(Me.UltraGroupBox1, resources.GetString("UltraGroupBox1.ToolTip"))
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CredentialsButton
        '
        resources.ApplyResources(Me.CredentialsButton, "CredentialsButton")
        Me.CredentialsButton.Name = "CredentialsButton"
        Me.ToolTip1.SetToolTip(Me.CredentialsButton, resources.GetString("CredentialsButton.ToolTip"))
        '
        'btaAltHosts
        '
        resources.ApplyResources(Me.btaAltHosts, "btaAltHosts")
        Me.btaAltHosts.Name = "btaAltHosts"
        Me.ToolTip1.SetToolTip(Me.btaAltHosts, resources.GetString("btaAltHosts.ToolTip"))
        '
        'cmbHostname
        '
        resources.ApplyResources(Me.cmbHostname, "cmbHostname")
        Me.cmbHostname.FormattingEnabled = True
        Me.cmbHostname.Name = "cmbHostname"
        Me.ToolTip1.SetToolTip(Me.cmbHostname, resources.GetString("cmbHostname.ToolTip"))
        '
        'btnServerDiscovery
        '
        resources.ApplyResources(Me.btnServerDiscovery, "btnServerDiscovery")
        Me.btnServerDiscovery.Image = My.Resources.Resources.SearchDatabase_16_256
        Me.btnServerDiscovery.Name = "btnServerDiscovery"
        Me.ToolTip1.SetToolTip(Me.btnServerDiscovery, resources.GetString("btnServerDiscovery.ToolTip"))
        Me.btnServerDiscovery.UseVisualStyleBackColor = True
        '
        'dlgRemoteFuzzyDBSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.gbImportSettings)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbStringSubst)
        Me.Controls.Add(Me.gbFieldNames)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgRemoteFuzzyDBSettings"
        Me.ShowInTaskbar = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbStringSubst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStringSubst.ResumeLayout(False)
        CType(Me.dgSubstitution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFieldNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFieldNames.ResumeLayout(False)
        CType(Me.dgFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbImportSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbImportSettings.ResumeLayout(False)
        CType(Me.cbSpaceInCharactersToIgnore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSpaceInWordSeperators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTabInWordSeperators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblHostName As System.Windows.Forms.Label
    Friend WithEvents gbStringSubst As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbFieldNames As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbImportSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtDelChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalDel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkConvToLCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents nudPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDatabaseName As System.Windows.Forms.Label
    Friend WithEvents cbDatabaseName As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ssLblOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssLblDebug As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgFields As System.Windows.Forms.DataGridView
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dgSubstitution As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnServerDiscovery As System.Windows.Forms.Button
    Friend WithEvents cmbHostname As System.Windows.Forms.ComboBox
    Friend WithEvents btaAltHosts As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbTabInWordSeperators As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbSpaceInWordSeperators As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ssLblAltHosts As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbSpaceInCharactersToIgnore As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Column_SearchText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_ReplacementText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CredentialsButton As Infragistics.Win.Misc.UltraButton
End Class
