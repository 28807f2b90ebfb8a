<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLicenseChange
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLicenseChange))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblName1 = New System.Windows.Forms.Label
        Me.lblDongle1 = New System.Windows.Forms.Label
        Me.lblCompany1 = New System.Windows.Forms.Label
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnActivate = New Infragistics.Win.Misc.UltraButton
        Me.lblDongleCur = New System.Windows.Forms.Label
        Me.lblExpiresCur = New System.Windows.Forms.Label
        Me.lblDongleNew = New System.Windows.Forms.Label
        Me.lblExpiresNew = New System.Windows.Forms.Label
        Me.lblCompany2 = New System.Windows.Forms.Label
        Me.lblDongle2 = New System.Windows.Forms.Label
        Me.lblExpires2 = New System.Windows.Forms.Label
        Me.txtCompanyNew = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblName2 = New System.Windows.Forms.Label
        Me.txtNameNew = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblCompanyCur = New System.Windows.Forms.Label
        Me.lblNameCur = New System.Windows.Forms.Label
        Me.grpLicCurrent = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblEvalCur = New System.Windows.Forms.Label
        Me.lblValidCur = New System.Windows.Forms.Label
        Me.lblExpires1 = New System.Windows.Forms.Label
        Me.grpLicNew = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblEvalNew = New System.Windows.Forms.Label
        Me.lblValidNew = New System.Windows.Forms.Label
        Me.btnDongle = New Infragistics.Win.Misc.UltraButton
        CType(Me.txtCompanyNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNameNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLicCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicCurrent.SuspendLayout()
        CType(Me.grpLicNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicNew.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName1
        '
        Me.lblName1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblName1, "lblName1")
        Me.lblName1.Name = "lblName1"
        '
        'lblDongle1
        '
        Me.lblDongle1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDongle1, "lblDongle1")
        Me.lblDongle1.Name = "lblDongle1"
        '
        'lblCompany1
        '
        Me.lblCompany1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCompany1, "lblCompany1")
        Me.lblCompany1.Name = "lblCompany1"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnActivate
        '
        Me.btnActivate.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnActivate, "btnActivate")
        Me.btnActivate.Name = "btnActivate"
        '
        'lblDongleCur
        '
        resources.ApplyResources(Me.lblDongleCur, "lblDongleCur")
        Me.lblDongleCur.BackColor = System.Drawing.Color.Transparent
        Me.lblDongleCur.Name = "lblDongleCur"
        '
        'lblExpiresCur
        '
        resources.ApplyResources(Me.lblExpiresCur, "lblExpiresCur")
        Me.lblExpiresCur.BackColor = System.Drawing.Color.Transparent
        Me.lblExpiresCur.Name = "lblExpiresCur"
        '
        'lblDongleNew
        '
        resources.ApplyResources(Me.lblDongleNew, "lblDongleNew")
        Me.lblDongleNew.BackColor = System.Drawing.Color.Transparent
        Me.lblDongleNew.Name = "lblDongleNew"
        '
        'lblExpiresNew
        '
        resources.ApplyResources(Me.lblExpiresNew, "lblExpiresNew")
        Me.lblExpiresNew.BackColor = System.Drawing.Color.Transparent
        Me.lblExpiresNew.Name = "lblExpiresNew"
        '
        'lblCompany2
        '
        Me.lblCompany2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCompany2, "lblCompany2")
        Me.lblCompany2.Name = "lblCompany2"
        '
        'lblDongle2
        '
        Me.lblDongle2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDongle2, "lblDongle2")
        Me.lblDongle2.Name = "lblDongle2"
        '
        'lblExpires2
        '
        Me.lblExpires2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblExpires2, "lblExpires2")
        Me.lblExpires2.Name = "lblExpires2"
        '
        'txtCompanyNew
        '
        resources.ApplyResources(Me.txtCompanyNew, "txtCompanyNew")
        Me.txtCompanyNew.Name = "txtCompanyNew"
        '
        'lblName2
        '
        Me.lblName2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblName2, "lblName2")
        Me.lblName2.Name = "lblName2"
        '
        'txtNameNew
        '
        resources.ApplyResources(Me.txtNameNew, "txtNameNew")
        Me.txtNameNew.Name = "txtNameNew"
        '
        'lblCompanyCur
        '
        resources.ApplyResources(Me.lblCompanyCur, "lblCompanyCur")
        Me.lblCompanyCur.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyCur.Name = "lblCompanyCur"
        '
        'lblNameCur
        '
        resources.ApplyResources(Me.lblNameCur, "lblNameCur")
        Me.lblNameCur.BackColor = System.Drawing.Color.Transparent
        Me.lblNameCur.Name = "lblNameCur"
        '
        'grpLicCurrent
        '
        resources.ApplyResources(Me.grpLicCurrent, "grpLicCurrent")
        Me.grpLicCurrent.Controls.Add(Me.lblEvalCur)
        Me.grpLicCurrent.Controls.Add(Me.lblValidCur)
        Me.grpLicCurrent.Controls.Add(Me.lblExpires1)
        Me.grpLicCurrent.Controls.Add(Me.lblCompanyCur)
        Me.grpLicCurrent.Controls.Add(Me.lblDongleCur)
        Me.grpLicCurrent.Controls.Add(Me.lblExpiresCur)
        Me.grpLicCurrent.Controls.Add(Me.lblNameCur)
        Me.grpLicCurrent.Controls.Add(Me.lblName1)
        Me.grpLicCurrent.Controls.Add(Me.lblDongle1)
        Me.grpLicCurrent.Controls.Add(Me.lblCompany1)
        Me.grpLicCurrent.Name = "grpLicCurrent"
        Me.grpLicCurrent.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'lblEvalCur
        '
        resources.ApplyResources(Me.lblEvalCur, "lblEvalCur")
        Me.lblEvalCur.BackColor = System.Drawing.Color.Transparent
        Me.lblEvalCur.Name = "lblEvalCur"
        '
        'lblValidCur
        '
        resources.ApplyResources(Me.lblValidCur, "lblValidCur")
        Me.lblValidCur.BackColor = System.Drawing.Color.Transparent
        Me.lblValidCur.Name = "lblValidCur"
        '
        'lblExpires1
        '
        Me.lblExpires1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblExpires1, "lblExpires1")
        Me.lblExpires1.Name = "lblExpires1"
        '
        'grpLicNew
        '
        resources.ApplyResources(Me.grpLicNew, "grpLicNew")
        Me.grpLicNew.Controls.Add(Me.lblEvalNew)
        Me.grpLicNew.Controls.Add(Me.lblValidNew)
        Me.grpLicNew.Controls.Add(Me.lblDongleNew)
        Me.grpLicNew.Controls.Add(Me.lblExpiresNew)
        Me.grpLicNew.Controls.Add(Me.lblCompany2)
        Me.grpLicNew.Controls.Add(Me.lblDongle2)
        Me.grpLicNew.Controls.Add(Me.lblExpires2)
        Me.grpLicNew.Controls.Add(Me.txtCompanyNew)
        Me.grpLicNew.Controls.Add(Me.lblName2)
        Me.grpLicNew.Controls.Add(Me.txtNameNew)
        Me.grpLicNew.Name = "grpLicNew"
        Me.grpLicNew.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'lblEvalNew
        '
        resources.ApplyResources(Me.lblEvalNew, "lblEvalNew")
        Me.lblEvalNew.BackColor = System.Drawing.Color.Transparent
        Me.lblEvalNew.Name = "lblEvalNew"
        '
        'lblValidNew
        '
        resources.ApplyResources(Me.lblValidNew, "lblValidNew")
        Me.lblValidNew.BackColor = System.Drawing.Color.Transparent
        Me.lblValidNew.Name = "lblValidNew"
        '
        'btnDongle
        '
        resources.ApplyResources(Me.btnDongle, "btnDongle")
        Me.btnDongle.Name = "btnDongle"
        '
        'dlgLicenseChange
        '
        Me.AcceptButton = Me.btnActivate
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnDongle)
        Me.Controls.Add(Me.grpLicCurrent)
        Me.Controls.Add(Me.grpLicNew)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnActivate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLicenseChange"
        Me.ShowInTaskbar = False
        CType(Me.txtCompanyNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNameNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLicCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicCurrent.ResumeLayout(False)
        CType(Me.grpLicNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicNew.ResumeLayout(False)
        Me.grpLicNew.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpLicCurrent As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpLicNew As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDongleCur As System.Windows.Forms.Label
    Friend WithEvents lblDongleNew As System.Windows.Forms.Label
    Friend WithEvents txtCompanyNew As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNameNew As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCompanyCur As System.Windows.Forms.Label
    Friend WithEvents lblNameCur As System.Windows.Forms.Label
    Friend WithEvents btnDongle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblName1 As System.Windows.Forms.Label
    Friend WithEvents lblDongle1 As System.Windows.Forms.Label
    Friend WithEvents lblCompany1 As System.Windows.Forms.Label
    Friend WithEvents lblCompany2 As System.Windows.Forms.Label
    Friend WithEvents lblDongle2 As System.Windows.Forms.Label
    Friend WithEvents lblName2 As System.Windows.Forms.Label
    Friend WithEvents lblExpiresCur As System.Windows.Forms.Label
    Friend WithEvents lblExpires2 As System.Windows.Forms.Label
    Friend WithEvents lblExpires1 As System.Windows.Forms.Label
    Friend WithEvents lblExpiresNew As System.Windows.Forms.Label
    Friend WithEvents lblValidCur As System.Windows.Forms.Label
    Friend WithEvents lblEvalCur As System.Windows.Forms.Label
    Friend WithEvents lblEvalNew As System.Windows.Forms.Label
    Friend WithEvents lblValidNew As System.Windows.Forms.Label
    Friend WithEvents btnActivate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
End Class
