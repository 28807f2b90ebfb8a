Partial Class dlgAddView
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmbViewNames As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame2 As Infragistics.Win.Misc.UltraGroupBox
	Public WithEvents txtDocType As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents chkCreateAddClasses As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents txtFilemask As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents btnSelExistingLSPath As Infragistics.Win.Misc.UltraButton
	Public WithEvents txtExistingLSPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents chkUseExLearnset As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
	Public WithEvents OKButton As Infragistics.Win.Misc.UltraButton
	Public WithEvents CancelButton_Renamed As Infragistics.Win.Misc.UltraButton
	Public WithEvents txtViewName As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents cmbClassifierComboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAddView))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbViewNames = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.optCopyDocs2 = New System.Windows.Forms.RadioButton()
        Me.optCopyDocs1 = New System.Windows.Forms.RadioButton()
        Me.optCopyDocs0 = New System.Windows.Forms.RadioButton()
        Me.txtDocType = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkCreateAddClasses = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtFilemask = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSelExistingLSPath = New Infragistics.Win.Misc.UltraButton()
        Me.txtExistingLSPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkUseExLearnset = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OKButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton_Renamed = New Infragistics.Win.Misc.UltraButton()
        Me.txtViewName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbClassifierComboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.cmbViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.chkCreateAddClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilemask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExistingLSPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseExLearnset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtViewName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClassifierComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.cmbViewNames)
        Me.Frame2.Controls.Add(Me.optCopyDocs2)
        Me.Frame2.Controls.Add(Me.optCopyDocs1)
        Me.Frame2.Controls.Add(Me.optCopyDocs0)
        resources.ApplyResources(Me.Frame2, "Frame2")
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Name = "Frame2"
        Me.Frame2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'cmbViewNames
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.cmbViewNames.Appearance = Appearance1
        Me.cmbViewNames.BackColor = System.Drawing.SystemColors.Window
        Me.cmbViewNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbViewNames.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbViewNames, "cmbViewNames")
        Me.cmbViewNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbViewNames.MaxLength = 0
        Me.cmbViewNames.Name = "cmbViewNames"
        '
        'optCopyDocs2
        '
        Me.optCopyDocs2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.optCopyDocs2, "optCopyDocs2")
        Me.optCopyDocs2.Name = "optCopyDocs2"
        Me.optCopyDocs2.TabStop = True
        Me.optCopyDocs2.UseVisualStyleBackColor = False
        '
        'optCopyDocs1
        '
        Me.optCopyDocs1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.optCopyDocs1, "optCopyDocs1")
        Me.optCopyDocs1.Name = "optCopyDocs1"
        Me.optCopyDocs1.TabStop = True
        Me.optCopyDocs1.UseVisualStyleBackColor = False
        '
        'optCopyDocs0
        '
        Me.optCopyDocs0.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.optCopyDocs0, "optCopyDocs0")
        Me.optCopyDocs0.Name = "optCopyDocs0"
        Me.optCopyDocs0.TabStop = True
        Me.optCopyDocs0.UseVisualStyleBackColor = False
        '
        'txtDocType
        '
        Me.txtDocType.AcceptsReturn = True
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.txtDocType.Appearance = Appearance2
        resources.ApplyResources(Me.txtDocType, "txtDocType")
        Me.txtDocType.BackColor = System.Drawing.SystemColors.Window
        Me.txtDocType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDocType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocType.MaxLength = 0
        Me.txtDocType.Name = "txtDocType"
        '
        'Frame1
        '
        Me.Frame1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkCreateAddClasses)
        Me.Frame1.Controls.Add(Me.txtFilemask)
        Me.Frame1.Controls.Add(Me.btnSelExistingLSPath)
        Me.Frame1.Controls.Add(Me.txtExistingLSPath)
        Me.Frame1.Controls.Add(Me.chkUseExLearnset)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkCreateAddClasses
        '
        Me.chkCreateAddClasses.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateAddClasses.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCreateAddClasses.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkCreateAddClasses, "chkCreateAddClasses")
        Me.chkCreateAddClasses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCreateAddClasses.Name = "chkCreateAddClasses"
        '
        'txtFilemask
        '
        Me.txtFilemask.AcceptsReturn = True
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.txtFilemask.Appearance = Appearance3
        resources.ApplyResources(Me.txtFilemask, "txtFilemask")
        Me.txtFilemask.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilemask.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilemask.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilemask.MaxLength = 0
        Me.txtFilemask.Name = "txtFilemask"
        '
        'btnSelExistingLSPath
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnSelExistingLSPath.Appearance = Appearance4
        Me.btnSelExistingLSPath.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnSelExistingLSPath.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnSelExistingLSPath, "btnSelExistingLSPath")
        Me.btnSelExistingLSPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelExistingLSPath.Name = "btnSelExistingLSPath"
        '
        'txtExistingLSPath
        '
        Me.txtExistingLSPath.AcceptsReturn = True
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.txtExistingLSPath.Appearance = Appearance5
        resources.ApplyResources(Me.txtExistingLSPath, "txtExistingLSPath")
        Me.txtExistingLSPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtExistingLSPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExistingLSPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExistingLSPath.MaxLength = 0
        Me.txtExistingLSPath.Name = "txtExistingLSPath"
        '
        'chkUseExLearnset
        '
        Me.chkUseExLearnset.BackColor = System.Drawing.Color.Transparent
        Me.chkUseExLearnset.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseExLearnset.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkUseExLearnset, "chkUseExLearnset")
        Me.chkUseExLearnset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseExLearnset.Name = "chkUseExLearnset"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.BackColorInternal = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Name = "OKButton"
        '
        'CancelButton_Renamed
        '
        resources.ApplyResources(Me.CancelButton_Renamed, "CancelButton_Renamed")
        Me.CancelButton_Renamed.BackColorInternal = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        '
        'txtViewName
        '
        Me.txtViewName.AcceptsReturn = True
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.txtViewName.Appearance = Appearance6
        resources.ApplyResources(Me.txtViewName, "txtViewName")
        Me.txtViewName.BackColor = System.Drawing.SystemColors.Window
        Me.txtViewName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtViewName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtViewName.MaxLength = 0
        Me.txtViewName.Name = "txtViewName"
        '
        'cmbClassifierComboBox
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.Cursor = System.Windows.Forms.Cursors.Default
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.cmbClassifierComboBox.Appearance = Appearance7
        Me.cmbClassifierComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.cmbClassifierComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbClassifierComboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbClassifierComboBox, "cmbClassifierComboBox")
        Me.cmbClassifierComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbClassifierComboBox.MaxLength = 0
        Me.cmbClassifierComboBox.Name = "cmbClassifierComboBox"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance8
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgAddView
        '
        Me.AcceptButton = Me.OKButton
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelButton_Renamed
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.txtDocType)
        Me.Controls.Add(Me.txtViewName)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.cmbClassifierComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAddView"
        Me.ShowInTaskbar = False
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.cmbViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.chkCreateAddClasses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilemask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExistingLSPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseExLearnset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtViewName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClassifierComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optCopyDocs2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCopyDocs1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCopyDocs0 As System.Windows.Forms.RadioButton
#End Region
End Class
