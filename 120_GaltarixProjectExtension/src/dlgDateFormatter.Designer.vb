<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDateFormatter
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDateFormatter))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.txtOutput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFormat = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.gbDateFormatting_Panel = New System.Windows.Forms.Panel()
        Me.gbDateFormatting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblSample = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uceDateFormat = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uceDateDelimiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblLeapYear2 = New System.Windows.Forms.Label()
        Me.lblLeapYear1 = New System.Windows.Forms.Label()
        Me.nudSwicthYear = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.nudMaxYear = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudMinYear = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.optAmbFormats = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.uceAllowEmptyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbDictionaries = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.grpAmbiguousDateFormats = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnUp = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lstSelectedFormats = New System.Windows.Forms.ListBox()
        Me.lstAvailableFormats = New System.Windows.Forms.ListBox()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateFormatting_Panel.SuspendLayout()
        CType(Me.gbDateFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateFormatting.SuspendLayout()
        CType(Me.uceDateFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceDateDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudSwicthYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAmbFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDictionaries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAmbiguousDateFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAmbiguousDateFormats.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblErrMessage)
        Me.GroupBox1.Controls.Add(Me.txtOutput)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnFormat)
        Me.GroupBox1.Controls.Add(Me.txtInput)
        Me.GroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'txtOutput
        '
        resources.ApplyResources(Me.txtOutput, "txtOutput")
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnFormat
        '
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnFormat.Appearance = Appearance1
        Me.btnFormat.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnFormat, "btnFormat")
        Me.btnFormat.Name = "btnFormat"
        '
        'txtInput
        '
        resources.ApplyResources(Me.txtInput, "txtInput")
        Me.txtInput.Name = "txtInput"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'gbDateFormatting_Panel
        '
        Me.gbDateFormatting_Panel.Controls.Add(Me.gbDateFormatting)
        resources.ApplyResources(Me.gbDateFormatting_Panel, "gbDateFormatting_Panel")
        Me.gbDateFormatting_Panel.Name = "gbDateFormatting_Panel"
        '
        'gbDateFormatting
        '
        Me.gbDateFormatting.Controls.Add(Me.lblSample)
        Me.gbDateFormatting.Controls.Add(Me.Label1)
        Me.gbDateFormatting.Controls.Add(Me.Label2)
        Me.gbDateFormatting.Controls.Add(Me.uceDateFormat)
        Me.gbDateFormatting.Controls.Add(Me.uceDateDelimiter)
        Me.gbDateFormatting.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.gbDateFormatting, "gbDateFormatting")
        Me.gbDateFormatting.Name = "gbDateFormatting"
        Me.gbDateFormatting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblSample
        '
        Me.lblSample.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSample, "lblSample")
        Me.lblSample.Name = "lblSample"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uceDateFormat
        '
        Me.uceDateFormat.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        resources.ApplyResources(Me.uceDateFormat, "uceDateFormat")
        Me.uceDateFormat.Name = "uceDateFormat"
        '
        'uceDateDelimiter
        '
        Me.uceDateDelimiter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        resources.ApplyResources(Me.uceDateDelimiter, "uceDateDelimiter")
        Me.uceDateDelimiter.Name = "uceDateDelimiter"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblLeapYear2)
        Me.GroupBox2.Controls.Add(Me.lblLeapYear1)
        Me.GroupBox2.Controls.Add(Me.nudSwicthYear)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.nudMaxYear)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.nudMinYear)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.UltraLabel1)
        Me.GroupBox2.Controls.Add(Me.optAmbFormats)
        Me.GroupBox2.Controls.Add(Me.uceAllowEmptyField)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmbDictionaries)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'lblLeapYear2
        '
        Me.lblLeapYear2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeapYear2, "lblLeapYear2")
        Me.lblLeapYear2.Name = "lblLeapYear2"
        '
        'lblLeapYear1
        '
        Me.lblLeapYear1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeapYear1, "lblLeapYear1")
        Me.lblLeapYear1.Name = "lblLeapYear1"
        '
        'nudSwicthYear
        '
        resources.ApplyResources(Me.nudSwicthYear, "nudSwicthYear")
        Me.nudSwicthYear.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudSwicthYear.Name = "nudSwicthYear"
        Me.nudSwicthYear.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'nudMaxYear
        '
        resources.ApplyResources(Me.nudMaxYear, "nudMaxYear")
        Me.nudMaxYear.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudMaxYear.Minimum = New Decimal(New Integer() {1800, 0, 0, 0})
        Me.nudMaxYear.Name = "nudMaxYear"
        Me.nudMaxYear.Value = New Decimal(New Integer() {2100, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'nudMinYear
        '
        resources.ApplyResources(Me.nudMinYear, "nudMinYear")
        Me.nudMinYear.Maximum = New Decimal(New Integer() {2200, 0, 0, 0})
        Me.nudMinYear.Minimum = New Decimal(New Integer() {1800, 0, 0, 0})
        Me.nudMinYear.Name = "nudMinYear"
        Me.nudMinYear.Value = New Decimal(New Integer() {1900, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'optAmbFormats
        '
        Me.optAmbFormats.BackColor = System.Drawing.Color.Transparent
        Me.optAmbFormats.BackColorInternal = System.Drawing.Color.Transparent
        Me.optAmbFormats.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem3.DataValue = "ValueListItem2"
        ValueListItem4.DataValue = "ValueListItem3"
        Me.optAmbFormats.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optAmbFormats.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optAmbFormats, "optAmbFormats")
        Me.optAmbFormats.Name = "optAmbFormats"
        '
        'uceAllowEmptyField
        '
        Me.uceAllowEmptyField.BackColor = System.Drawing.Color.Transparent
        Me.uceAllowEmptyField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceAllowEmptyField, "uceAllowEmptyField")
        Me.uceAllowEmptyField.Name = "uceAllowEmptyField"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cmbDictionaries
        '
        Me.cmbDictionaries.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        resources.ApplyResources(Me.cmbDictionaries, "cmbDictionaries")
        Me.cmbDictionaries.MaxLength = 0
        Me.cmbDictionaries.Name = "cmbDictionaries"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'btnHelp
        '
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance6
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        '
        'grpAmbiguousDateFormats
        '
        Me.grpAmbiguousDateFormats.Controls.Add(Me.UltraLabel2)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.btnDown)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.btnUp)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.btnRemove)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.btnInsert)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.Label8)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.Label7)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.lstSelectedFormats)
        Me.grpAmbiguousDateFormats.Controls.Add(Me.lstAvailableFormats)
        resources.ApplyResources(Me.grpAmbiguousDateFormats, "grpAmbiguousDateFormats")
        Me.grpAmbiguousDateFormats.Name = "grpAmbiguousDateFormats"
        Me.grpAmbiguousDateFormats.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'btnDown
        '
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnDown.Appearance = Appearance2
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.Name = "btnDown"
        '
        'btnUp
        '
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.btnUp.Appearance = Appearance3
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Name = "btnUp"
        '
        'btnRemove
        '
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnRemove.Appearance = Appearance4
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        '
        'btnInsert
        '
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.btnInsert.Appearance = Appearance5
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Me.btnInsert.Name = "btnInsert"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'lstSelectedFormats
        '
        resources.ApplyResources(Me.lstSelectedFormats, "lstSelectedFormats")
        Me.lstSelectedFormats.Name = "lstSelectedFormats"
        '
        'lstAvailableFormats
        '
        resources.ApplyResources(Me.lstAvailableFormats, "lstAvailableFormats")
        Me.lstAvailableFormats.Name = "lstAvailableFormats"
        '
        'dlgDateFormatter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpAmbiguousDateFormats)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.gbDateFormatting_Panel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDateFormatter"
        Me.ShowInTaskbar = False
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateFormatting_Panel.ResumeLayout(False)
        CType(Me.gbDateFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateFormatting.ResumeLayout(False)
        Me.gbDateFormatting.PerformLayout()
        CType(Me.uceDateFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceDateDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudSwicthYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAmbFormats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDictionaries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAmbiguousDateFormats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAmbiguousDateFormats.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents txtOutput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnFormat As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
	Friend WithEvents gbDateFormatting_Panel As System.Windows.Forms.Panel
	Friend WithEvents gbDateFormatting As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents lblSample As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents uceDateFormat As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents uceDateDelimiter As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cmbDictionaries As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Friend WithEvents uceAllowEmptyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents grpAmbiguousDateFormats As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents optAmbFormats As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstAvailableFormats As System.Windows.Forms.ListBox
    Friend WithEvents lstSelectedFormats As System.Windows.Forms.ListBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudMinYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMaxYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nudSwicthYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblLeapYear1 As System.Windows.Forms.Label
    Friend WithEvents lblLeapYear2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
