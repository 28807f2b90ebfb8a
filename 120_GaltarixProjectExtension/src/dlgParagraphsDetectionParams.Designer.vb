<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgParagraphsDetectionParams
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgParagraphsDetectionParams))
        Me.chkEnableParagraphsDetection = New System.Windows.Forms.CheckBox()
        Me.gbAdvancedSettings = New System.Windows.Forms.GroupBox()
        Me.nudIndentationSpacingSensitivity = New System.Windows.Forms.NumericUpDown()
        Me.nudHorizontalSpacingSensitivity = New System.Windows.Forms.NumericUpDown()
        Me.nudVerticalSpacingSensitivity = New System.Windows.Forms.NumericUpDown()
        Me.trckbIndentationSpacingSensitivity = New System.Windows.Forms.TrackBar()
        Me.lblIndentationSpacingSensitivity = New System.Windows.Forms.Label()
        Me.trckbHorizontalSpacingSensitivity = New System.Windows.Forms.TrackBar()
        Me.lblHorizontalSpacingSensitivity = New System.Windows.Forms.Label()
        Me.trckbVerticalSpacingSensitivity = New System.Windows.Forms.TrackBar()
        Me.lblVerticalSpacingSensitivity = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.gbAdvancedSettings.SuspendLayout()
        CType(Me.nudIndentationSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHorizontalSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVerticalSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trckbIndentationSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trckbHorizontalSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trckbVerticalSpacingSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkEnableParagraphsDetection
        '
        resources.ApplyResources(Me.chkEnableParagraphsDetection, "chkEnableParagraphsDetection")
        Me.chkEnableParagraphsDetection.Name = "chkEnableParagraphsDetection"
        Me.chkEnableParagraphsDetection.UseVisualStyleBackColor = True
        '
        'gbAdvancedSettings
        '
        Me.gbAdvancedSettings.Controls.Add(Me.nudIndentationSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.nudHorizontalSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.nudVerticalSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.trckbIndentationSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.lblIndentationSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.trckbHorizontalSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.lblHorizontalSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.trckbVerticalSpacingSensitivity)
        Me.gbAdvancedSettings.Controls.Add(Me.lblVerticalSpacingSensitivity)
        resources.ApplyResources(Me.gbAdvancedSettings, "gbAdvancedSettings")
        Me.gbAdvancedSettings.Name = "gbAdvancedSettings"
        Me.gbAdvancedSettings.TabStop = False
        '
        'nudIndentationSpacingSensitivity
        '
        Me.nudIndentationSpacingSensitivity.DecimalPlaces = 1
        Me.nudIndentationSpacingSensitivity.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.nudIndentationSpacingSensitivity, "nudIndentationSpacingSensitivity")
        Me.nudIndentationSpacingSensitivity.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudIndentationSpacingSensitivity.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudIndentationSpacingSensitivity.Name = "nudIndentationSpacingSensitivity"
        Me.nudIndentationSpacingSensitivity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudHorizontalSpacingSensitivity
        '
        Me.nudHorizontalSpacingSensitivity.DecimalPlaces = 1
        Me.nudHorizontalSpacingSensitivity.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.nudHorizontalSpacingSensitivity, "nudHorizontalSpacingSensitivity")
        Me.nudHorizontalSpacingSensitivity.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudHorizontalSpacingSensitivity.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudHorizontalSpacingSensitivity.Name = "nudHorizontalSpacingSensitivity"
        Me.nudHorizontalSpacingSensitivity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudVerticalSpacingSensitivity
        '
        Me.nudVerticalSpacingSensitivity.DecimalPlaces = 1
        Me.nudVerticalSpacingSensitivity.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.nudVerticalSpacingSensitivity, "nudVerticalSpacingSensitivity")
        Me.nudVerticalSpacingSensitivity.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudVerticalSpacingSensitivity.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudVerticalSpacingSensitivity.Name = "nudVerticalSpacingSensitivity"
        Me.nudVerticalSpacingSensitivity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'trckbIndentationSpacingSensitivity
        '
        resources.ApplyResources(Me.trckbIndentationSpacingSensitivity, "trckbIndentationSpacingSensitivity")
        Me.trckbIndentationSpacingSensitivity.Maximum = 15
        Me.trckbIndentationSpacingSensitivity.Name = "trckbIndentationSpacingSensitivity"
        Me.trckbIndentationSpacingSensitivity.Value = 5
        '
        'lblIndentationSpacingSensitivity
        '
        resources.ApplyResources(Me.lblIndentationSpacingSensitivity, "lblIndentationSpacingSensitivity")
        Me.lblIndentationSpacingSensitivity.Name = "lblIndentationSpacingSensitivity"
        '
        'trckbHorizontalSpacingSensitivity
        '
        resources.ApplyResources(Me.trckbHorizontalSpacingSensitivity, "trckbHorizontalSpacingSensitivity")
        Me.trckbHorizontalSpacingSensitivity.Maximum = 15
        Me.trckbHorizontalSpacingSensitivity.Name = "trckbHorizontalSpacingSensitivity"
        Me.trckbHorizontalSpacingSensitivity.Value = 5
        '
        'lblHorizontalSpacingSensitivity
        '
        resources.ApplyResources(Me.lblHorizontalSpacingSensitivity, "lblHorizontalSpacingSensitivity")
        Me.lblHorizontalSpacingSensitivity.Name = "lblHorizontalSpacingSensitivity"
        '
        'trckbVerticalSpacingSensitivity
        '
        resources.ApplyResources(Me.trckbVerticalSpacingSensitivity, "trckbVerticalSpacingSensitivity")
        Me.trckbVerticalSpacingSensitivity.Maximum = 15
        Me.trckbVerticalSpacingSensitivity.Name = "trckbVerticalSpacingSensitivity"
        Me.trckbVerticalSpacingSensitivity.Value = 5
        '
        'lblVerticalSpacingSensitivity
        '
        resources.ApplyResources(Me.lblVerticalSpacingSensitivity, "lblVerticalSpacingSensitivity")
        Me.lblVerticalSpacingSensitivity.Name = "lblVerticalSpacingSensitivity"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'dlgParagraphsDetectionParams
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.gbAdvancedSettings)
        Me.Controls.Add(Me.chkEnableParagraphsDetection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgParagraphsDetectionParams"
        Me.gbAdvancedSettings.ResumeLayout(False)
        Me.gbAdvancedSettings.PerformLayout()
        CType(Me.nudIndentationSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHorizontalSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVerticalSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trckbIndentationSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trckbHorizontalSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trckbVerticalSpacingSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkEnableParagraphsDetection As CheckBox
    Friend WithEvents gbAdvancedSettings As GroupBox
    Friend WithEvents nudIndentationSpacingSensitivity As NumericUpDown
    Friend WithEvents nudHorizontalSpacingSensitivity As NumericUpDown
    Friend WithEvents nudVerticalSpacingSensitivity As NumericUpDown
    Friend WithEvents trckbIndentationSpacingSensitivity As TrackBar
    Friend WithEvents lblIndentationSpacingSensitivity As Label
    Friend WithEvents trckbHorizontalSpacingSensitivity As TrackBar
    Friend WithEvents lblHorizontalSpacingSensitivity As Label
    Friend WithEvents trckbVerticalSpacingSensitivity As TrackBar
    Friend WithEvents lblVerticalSpacingSensitivity As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnHelp As Button
End Class
