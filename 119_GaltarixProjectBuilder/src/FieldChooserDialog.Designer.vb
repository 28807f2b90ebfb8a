<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldChooserDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FieldChooserDialog))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.FieldsList = New System.Windows.Forms.CheckedListBox
        Me.FieldsLabel = New System.Windows.Forms.Label
        Me.WidthLabel = New System.Windows.Forms.Label
        Me.CancelButon = New Infragistics.Win.Misc.UltraButton
        Me.OkButton = New Infragistics.Win.Misc.UltraButton
        Me.MoveUpButton = New Infragistics.Win.Misc.UltraButton
        Me.MoveDownButton = New Infragistics.Win.Misc.UltraButton
        Me.WidthEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.SeparatorLabel = New System.Windows.Forms.Label
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.SortTypeLabel = New System.Windows.Forms.Label
        Me.SortTypeCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        CType(Me.WidthEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SortTypeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        resources.ApplyResources(Me.InfoLabel, "InfoLabel")
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Name = "InfoLabel"
        '
        'FieldsList
        '
        resources.ApplyResources(Me.FieldsList, "FieldsList")
        Me.FieldsList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldsList.Name = "FieldsList"
        '
        'FieldsLabel
        '
        resources.ApplyResources(Me.FieldsLabel, "FieldsLabel")
        Me.FieldsLabel.BackColor = System.Drawing.Color.Transparent
        Me.FieldsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FieldsLabel.Name = "FieldsLabel"
        '
        'WidthLabel
        '
        resources.ApplyResources(Me.WidthLabel, "WidthLabel")
        Me.WidthLabel.BackColor = System.Drawing.Color.Transparent
        Me.WidthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WidthLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WidthLabel.Name = "WidthLabel"
        '
        'CancelButon
        '
        resources.ApplyResources(Me.CancelButon, "CancelButon")
        Me.CancelButon.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButon.Name = "CancelButon"
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Name = "OkButton"
        '
        'MoveUpButton
        '
        resources.ApplyResources(Me.MoveUpButton, "MoveUpButton")
        Me.MoveUpButton.Name = "MoveUpButton"
        '
        'MoveDownButton
        '
        resources.ApplyResources(Me.MoveDownButton, "MoveDownButton")
        Me.MoveDownButton.Name = "MoveDownButton"
        '
        'WidthEditor
        '
        resources.ApplyResources(Me.WidthEditor, "WidthEditor")
        Me.WidthEditor.MaskInput = "nnn"
        Me.WidthEditor.MaxValue = 999
        Me.WidthEditor.MinValue = 0
        Me.WidthEditor.Name = "WidthEditor"
        Me.WidthEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.WidthEditor.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'SeparatorLabel
        '
        resources.ApplyResources(Me.SeparatorLabel, "SeparatorLabel")
        Me.SeparatorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SeparatorLabel.Name = "SeparatorLabel"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'SortTypeLabel
        '
        resources.ApplyResources(Me.SortTypeLabel, "SortTypeLabel")
        Me.SortTypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.SortTypeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SortTypeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SortTypeLabel.Name = "SortTypeLabel"
        '
        'SortTypeCombo
        '
        resources.ApplyResources(Me.SortTypeCombo, "SortTypeCombo")
        Me.SortTypeCombo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.SortTypeCombo.Name = "SortTypeCombo"
        '
        'FieldChooserDialog
        '
        Me.AcceptButton = Me.OkButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButon
        Me.Controls.Add(Me.SortTypeCombo)
        Me.Controls.Add(Me.SortTypeLabel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.SeparatorLabel)
        Me.Controls.Add(Me.WidthEditor)
        Me.Controls.Add(Me.MoveDownButton)
        Me.Controls.Add(Me.MoveUpButton)
        Me.Controls.Add(Me.CancelButon)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.WidthLabel)
        Me.Controls.Add(Me.FieldsLabel)
        Me.Controls.Add(Me.FieldsList)
        Me.Controls.Add(Me.InfoLabel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FieldChooserDialog"
        Me.ShowInTaskbar = False
        CType(Me.WidthEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SortTypeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents FieldsList As System.Windows.Forms.CheckedListBox
    Public WithEvents FieldsLabel As System.Windows.Forms.Label
    Public WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButon As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MoveUpButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MoveDownButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents WidthEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents SeparatorLabel As System.Windows.Forms.Label
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents SortTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SortTypeCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
