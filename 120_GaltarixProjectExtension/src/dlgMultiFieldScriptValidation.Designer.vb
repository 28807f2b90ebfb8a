<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMultiFieldScriptValidation
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
	Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents lblErrMessage As System.Windows.Forms.Label
	Friend WithEvents btnValidate As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnScript As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
	Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
	Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
	Friend WithEvents btnMoveDown As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnMoveUp As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents txtScriptCode As System.Windows.Forms.RichTextBox
	Friend WithEvents btnSelectAll As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnCopyToClipboard As Infragistics.Win.Misc.UltraButton
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uceDataTypes As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceFieldFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgMultiFieldScriptValidation))
		Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
		Me.uceFieldFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblErrMessage = New System.Windows.Forms.Label
		Me.btnValidate = New Infragistics.Win.Misc.UltraButton
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		Me.btnScript = New Infragistics.Win.Misc.UltraButton
		Me.btnOK = New Infragistics.Win.Misc.UltraButton
		Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
		Me.btnMoveDown = New Infragistics.Win.Misc.UltraButton
		Me.btnMoveUp = New Infragistics.Win.Misc.UltraButton
		Me.btnDelete = New Infragistics.Win.Misc.UltraButton
		Me.btnAdd = New Infragistics.Win.Misc.UltraButton
		Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
		Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
		Me.uceDataTypes = New Infragistics.Win.UltraWinEditors.UltraComboEditor
		Me.Label2 = New System.Windows.Forms.Label
		Me.btnCopyToClipboard = New Infragistics.Win.Misc.UltraButton
		Me.btnSelectAll = New Infragistics.Win.Misc.UltraButton
		Me.txtScriptCode = New System.Windows.Forms.RichTextBox
		Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
		Me.cmbEventType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
		CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox1.SuspendLayout()
		CType(Me.uceFieldFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox2.SuspendLayout()
		CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox3.SuspendLayout()
		CType(Me.uceDataTypes, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox4.SuspendLayout()
		CType(Me.cmbEventType, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'errValid
		'
		Me.errValid.ContainerControl = Me
		resources.ApplyResources(Me.errValid, "errValid")
		'
		'UltraGroupBox1
		'
		resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
		Me.UltraGroupBox1.Controls.Add(Me.uceFieldFormatter)
		Me.UltraGroupBox1.Controls.Add(Me.Label1)
		Me.UltraGroupBox1.Controls.Add(Me.lblErrMessage)
		Me.UltraGroupBox1.Controls.Add(Me.btnValidate)
		Me.UltraGroupBox1.Name = "UltraGroupBox1"
		Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
		'
		'uceFieldFormatter
		'
		Me.uceFieldFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.uceFieldFormatter, "uceFieldFormatter")
		Me.uceFieldFormatter.Name = "uceFieldFormatter"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'lblErrMessage
		'
		Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
		Me.lblErrMessage.Name = "lblErrMessage"
		'
		'btnValidate
		'
		Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
		Appearance10.ImageHAlign = Infragistics.Win.HAlign.Right
		resources.ApplyResources(Appearance10, "Appearance10")
		Appearance10.ForceApplyResources = ""
		Me.btnValidate.Appearance = Appearance10
		Me.btnValidate.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnValidate, "btnValidate")
		Me.btnValidate.Name = "btnValidate"
		'
		'btnHelp
		'
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
		resources.ApplyResources(Appearance12, "Appearance12")
		Appearance12.ForceApplyResources = ""
		Me.btnHelp.Appearance = Appearance12
		Me.btnHelp.Name = "btnHelp"
		'
		'btnScript
		'
		resources.ApplyResources(Me.btnScript, "btnScript")
		Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
		resources.ApplyResources(Appearance11, "Appearance11")
		Appearance11.ForceApplyResources = ""
		Me.btnScript.Appearance = Appearance11
		Me.btnScript.Name = "btnScript"
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Name = "btnOK"
		'
		'UltraGroupBox2
		'
		Me.UltraGroupBox2.Controls.Add(Me.btnMoveDown)
		Me.UltraGroupBox2.Controls.Add(Me.btnMoveUp)
		Me.UltraGroupBox2.Controls.Add(Me.btnDelete)
		Me.UltraGroupBox2.Controls.Add(Me.btnAdd)
		Me.UltraGroupBox2.Controls.Add(Me.FieldGrid)
		resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
		Me.UltraGroupBox2.Name = "UltraGroupBox2"
		Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
		'
		'btnMoveDown
		'
		Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
		resources.ApplyResources(Appearance1, "Appearance1")
		Appearance1.ForceApplyResources = ""
		Me.btnMoveDown.Appearance = Appearance1
		Me.btnMoveDown.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
		Me.btnMoveDown.Name = "btnMoveDown"
		'
		'btnMoveUp
		'
		Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
		resources.ApplyResources(Appearance2, "Appearance2")
		Appearance2.ForceApplyResources = ""
		Me.btnMoveUp.Appearance = Appearance2
		Me.btnMoveUp.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
		Me.btnMoveUp.Name = "btnMoveUp"
		'
		'btnDelete
		'
		Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
		resources.ApplyResources(Appearance3, "Appearance3")
		Appearance3.ForceApplyResources = ""
		Me.btnDelete.Appearance = Appearance3
		Me.btnDelete.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnDelete, "btnDelete")
		Me.btnDelete.Name = "btnDelete"
		'
		'btnAdd
		'
		Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
		resources.ApplyResources(Appearance4, "Appearance4")
		Appearance4.ForceApplyResources = ""
		Me.btnAdd.Appearance = Appearance4
		Me.btnAdd.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnAdd, "btnAdd")
		Me.btnAdd.Name = "btnAdd"
		'
		'FieldGrid
		'
		Appearance5.BackColor = System.Drawing.Color.White
		resources.ApplyResources(Appearance5, "Appearance5")
		Appearance5.ForceApplyResources = ""
		Me.FieldGrid.DisplayLayout.Appearance = Appearance5
		Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
		Appearance6.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Appearance6, "Appearance6")
		Appearance6.ForceApplyResources = ""
		Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance6
		Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
		Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
		Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		Appearance7.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
		Appearance7.FontData.Name = resources.GetString("resource.Name")
		Appearance7.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
		Appearance7.ForeColor = System.Drawing.Color.White
		Appearance7.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
		resources.ApplyResources(Appearance7, "Appearance7")
		Appearance7.ForceApplyResources = ""
		Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance7
		Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
		Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
		Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		resources.ApplyResources(Appearance8, "Appearance8")
		Appearance8.ForceApplyResources = ""
		Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance8
		Me.FieldGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
		Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
		Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
		Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		resources.ApplyResources(Appearance9, "Appearance9")
		Appearance9.ForceApplyResources = ""
		Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance9
		Me.FieldGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
		Me.FieldGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
		Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		resources.ApplyResources(Me.FieldGrid, "FieldGrid")
		Me.FieldGrid.Name = "FieldGrid"
		Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
		Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
		'
		'UltraGroupBox3
		'
		resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
		Me.UltraGroupBox3.Controls.Add(Me.uceDataTypes)
		Me.UltraGroupBox3.Controls.Add(Me.Label2)
		Me.UltraGroupBox3.Controls.Add(Me.btnCopyToClipboard)
		Me.UltraGroupBox3.Controls.Add(Me.btnSelectAll)
		Me.UltraGroupBox3.Controls.Add(Me.txtScriptCode)
		Me.UltraGroupBox3.Name = "UltraGroupBox3"
		Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
		'
		'uceDataTypes
		'
		Me.uceDataTypes.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.uceDataTypes, "uceDataTypes")
		Me.uceDataTypes.Name = "uceDataTypes"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'btnCopyToClipboard
		'
		Me.btnCopyToClipboard.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnCopyToClipboard, "btnCopyToClipboard")
		Me.btnCopyToClipboard.Name = "btnCopyToClipboard"
		'
		'btnSelectAll
		'
		Me.btnSelectAll.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnSelectAll, "btnSelectAll")
		Me.btnSelectAll.Name = "btnSelectAll"
		'
		'txtScriptCode
		'
		resources.ApplyResources(Me.txtScriptCode, "txtScriptCode")
		Me.txtScriptCode.HideSelection = False
		Me.txtScriptCode.Name = "txtScriptCode"
		Me.txtScriptCode.ReadOnly = True
		'
		'UltraGroupBox4
		'
		resources.ApplyResources(Me.UltraGroupBox4, "UltraGroupBox4")
		Me.UltraGroupBox4.Controls.Add(Me.cmbEventType)
		Me.UltraGroupBox4.Controls.Add(Me.Label3)
		Me.UltraGroupBox4.Controls.Add(Me.Label4)
		Me.UltraGroupBox4.Name = "UltraGroupBox4"
		Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
		'
		'cmbEventType
		'
		Me.cmbEventType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.cmbEventType, "cmbEventType")
		Me.cmbEventType.Name = "cmbEventType"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.Name = "Label3"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.Name = "Label4"
		'
		'errInvalid
		'
		Me.errInvalid.ContainerControl = Me
		resources.ApplyResources(Me.errInvalid, "errInvalid")
		'
		'dlgMultiFieldScriptValidation
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.UltraGroupBox4)
		Me.Controls.Add(Me.UltraGroupBox3)
		Me.Controls.Add(Me.UltraGroupBox2)
		Me.Controls.Add(Me.UltraGroupBox1)
		Me.Controls.Add(Me.btnScript)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnHelp)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "dlgMultiFieldScriptValidation"
		Me.ShowInTaskbar = False
		CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox1.ResumeLayout(False)
		Me.UltraGroupBox1.PerformLayout()
		CType(Me.uceFieldFormatter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox2.ResumeLayout(False)
		CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox3.ResumeLayout(False)
		Me.UltraGroupBox3.PerformLayout()
		CType(Me.uceDataTypes, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox4.ResumeLayout(False)
		Me.UltraGroupBox4.PerformLayout()
		CType(Me.cmbEventType, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbEventType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
