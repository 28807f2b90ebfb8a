Partial Class dlgSaveAs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFullProjPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProjectLocation As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtProjRoot As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents btnSelBaseFolder As Infragistics.Win.Misc.UltraButton
    Public WithEvents txtProjName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkConvert As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSaveAs))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.txtFullProjPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblProjectLocation = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtProjRoot = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnSelBaseFolder = New Infragistics.Win.Misc.UltraButton
        Me.txtProjName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkConvert = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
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
        'txtFullProjPath
        '
        resources.ApplyResources(Me.txtFullProjPath, "txtFullProjPath")
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFullProjPath.Appearance = Appearance2
        Me.txtFullProjPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtFullProjPath.Name = "txtFullProjPath"
        Me.txtFullProjPath.ReadOnly = True
        '
        'lblProjectLocation
        '
        Me.lblProjectLocation.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblProjectLocation, "lblProjectLocation")
        Me.lblProjectLocation.Name = "lblProjectLocation"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'txtProjRoot
        '
        Me.txtProjRoot.AcceptsReturn = True
        resources.ApplyResources(Me.txtProjRoot, "txtProjRoot")
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjRoot.Appearance = Appearance3
        Me.txtProjRoot.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjRoot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjRoot.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjRoot.MaxLength = 0
        Me.txtProjRoot.Name = "txtProjRoot"
        '
        'btnSelBaseFolder
        '
        resources.ApplyResources(Me.btnSelBaseFolder, "btnSelBaseFolder")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.btnSelBaseFolder.Appearance = Appearance4
        Me.btnSelBaseFolder.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnSelBaseFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelBaseFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelBaseFolder.Name = "btnSelBaseFolder"
        '
        'txtProjName
        '
        Me.txtProjName.AcceptsReturn = True
        resources.ApplyResources(Me.txtProjName, "txtProjName")
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjName.Appearance = Appearance5
        Me.txtProjName.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjName.MaxLength = 0
        Me.txtProjName.Name = "txtProjName"
        '
        'chkConvert
        '
        resources.ApplyResources(Me.chkConvert, "chkConvert")
        Me.chkConvert.Name = "chkConvert"
        '
        'dlgSaveAs
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.chkConvert)
        Me.Controls.Add(Me.txtFullProjPath)
        Me.Controls.Add(Me.lblProjectLocation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtProjRoot)
        Me.Controls.Add(Me.btnSelBaseFolder)
        Me.Controls.Add(Me.txtProjName)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSaveAs"
        Me.ShowInTaskbar = False
        CType(Me.txtFullProjPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
