<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgScriptEvents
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgScriptEvents))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.lstModule = New System.Windows.Forms.ListBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.rbThin = New System.Windows.Forms.RadioButton
        Me.rbRich = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstCloseMode = New System.Windows.Forms.ListBox
        Me.lstEvent = New System.Windows.Forms.ListBox
        Me.lblCloseMode = New System.Windows.Forms.Label
        Me.lblEvent = New System.Windows.Forms.Label
        Me.lblRuntimeModule = New System.Windows.Forms.Label
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        'lstModule
        '
        resources.ApplyResources(Me.lstModule, "lstModule")
        Me.lstModule.FormattingEnabled = True
        Me.lstModule.Items.AddRange(New Object() {resources.GetString("lstModule.Items"), resources.GetString("lstModule.Items1"), resources.GetString("lstModule.Items2"), resources.GetString("lstModule.Items3"), resources.GetString("lstModule.Items4")})
        Me.lstModule.Name = "lstModule"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.rbThin)
        Me.UltraGroupBox1.Controls.Add(Me.rbRich)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.lstCloseMode)
        Me.UltraGroupBox1.Controls.Add(Me.lstEvent)
        Me.UltraGroupBox1.Controls.Add(Me.lstModule)
        Me.UltraGroupBox1.Controls.Add(Me.lblCloseMode)
        Me.UltraGroupBox1.Controls.Add(Me.lblEvent)
        Me.UltraGroupBox1.Controls.Add(Me.lblRuntimeModule)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'rbThin
        '
        resources.ApplyResources(Me.rbThin, "rbThin")
        Me.rbThin.BackColor = System.Drawing.Color.Transparent
        Me.rbThin.Name = "rbThin"
        Me.rbThin.UseVisualStyleBackColor = False
        '
        'rbRich
        '
        resources.ApplyResources(Me.rbRich, "rbRich")
        Me.rbRich.BackColor = System.Drawing.Color.Transparent
        Me.rbRich.Checked = True
        Me.rbRich.Name = "rbRich"
        Me.rbRich.TabStop = True
        Me.rbRich.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ImageKey = ""
        Me.Label1.Name = "Label1"
        '
        'lstCloseMode
        '
        resources.ApplyResources(Me.lstCloseMode, "lstCloseMode")
        Me.lstCloseMode.FormattingEnabled = True
        Me.lstCloseMode.Items.AddRange(New Object() {resources.GetString("lstCloseMode.Items"), resources.GetString("lstCloseMode.Items1"), resources.GetString("lstCloseMode.Items2"), resources.GetString("lstCloseMode.Items3"), resources.GetString("lstCloseMode.Items4")})
        Me.lstCloseMode.Name = "lstCloseMode"
        '
        'lstEvent
        '
        resources.ApplyResources(Me.lstEvent, "lstEvent")
        Me.lstEvent.FormattingEnabled = True
        Me.lstEvent.Items.AddRange(New Object() {resources.GetString("lstEvent.Items"), resources.GetString("lstEvent.Items1"), resources.GetString("lstEvent.Items2"), resources.GetString("lstEvent.Items3"), resources.GetString("lstEvent.Items4")})
        Me.lstEvent.Name = "lstEvent"
        '
        'lblCloseMode
        '
        resources.ApplyResources(Me.lblCloseMode, "lblCloseMode")
        Me.lblCloseMode.BackColor = System.Drawing.Color.Transparent
        Me.lblCloseMode.Name = "lblCloseMode"
        '
        'lblEvent
        '
        resources.ApplyResources(Me.lblEvent, "lblEvent")
        Me.lblEvent.BackColor = System.Drawing.Color.Transparent
        Me.lblEvent.Name = "lblEvent"
        '
        'lblRuntimeModule
        '
        resources.ApplyResources(Me.lblRuntimeModule, "lblRuntimeModule")
        Me.lblRuntimeModule.BackColor = System.Drawing.Color.Transparent
        Me.lblRuntimeModule.Name = "lblRuntimeModule"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'dlgScriptEvents
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgScriptEvents"
        Me.ShowInTaskbar = False
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstModule As System.Windows.Forms.ListBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lstEvent As System.Windows.Forms.ListBox
    Friend WithEvents lblEvent As System.Windows.Forms.Label
    Friend WithEvents lblRuntimeModule As System.Windows.Forms.Label
    Friend WithEvents lblCloseMode As System.Windows.Forms.Label
    Friend WithEvents lstCloseMode As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents rbThin As System.Windows.Forms.RadioButton
    Friend WithEvents rbRich As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
