Partial Class dlgPolling
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgPolling))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.fixedLabelPollingInterval = New Infragistics.Win.Misc.UltraLabel()
        Me.nudIntervall = New System.Windows.Forms.NumericUpDown()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.nudIntervall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'Appearance1
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.fixedLabelPollingInterval.Appearance = Appearance1
        Me.fixedLabelPollingInterval.BackColorInternal = System.Drawing.SystemColors.Control
        Me.fixedLabelPollingInterval.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.fixedLabelPollingInterval, "fixedLabelPollingInterval")
        Me.fixedLabelPollingInterval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fixedLabelPollingInterval.Name = "fixedLabelPollingInterval"
        '
        'nudIntervall
        '
        resources.ApplyResources(Me.nudIntervall, "nudIntervall")
        Me.nudIntervall.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudIntervall.Name = "nudIntervall"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgPolling
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.nudIntervall)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fixedLabelPollingInterval)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgPolling"
        Me.ShowInTaskbar = False
        CType(Me.nudIntervall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnOK As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents nudIntervall As System.Windows.Forms.NumericUpDown
    Public WithEvents fixedLabelPollingInterval As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
#End Region
End Class
