Partial Class dlgStructureMethod
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgStructureMethod))
        Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnScript = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnCopyToClipboard = New Infragistics.Win.Misc.UltraButton
        Me.btnSelectAll = New Infragistics.Win.Misc.UltraButton
        Me.txtScriptCode = New System.Windows.Forms.RichTextBox
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmbEventType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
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
        'UltraGroupBox3
        '
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Controls.Add(Me.btnCopyToClipboard)
        Me.UltraGroupBox3.Controls.Add(Me.btnSelectAll)
        Me.UltraGroupBox3.Controls.Add(Me.txtScriptCode)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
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
        Me.UltraGroupBox4.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'cmbEventType
        '
        resources.ApplyResources(Me.cmbEventType, "cmbEventType")
        Me.cmbEventType.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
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
        'dlgStructureMethod
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGroupBox4)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.btnScript)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStructureMethod"
        Me.ShowInTaskbar = False
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.cmbEventType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnScript As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtScriptCode As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSelectAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyToClipboard As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbEventType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
#End Region
End Class
