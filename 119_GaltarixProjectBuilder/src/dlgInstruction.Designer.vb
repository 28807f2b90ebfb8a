<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgInstruction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnSetNotFlag As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnDeletePhrase As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnAddPhrase As Infragistics.Win.Misc.UltraButton
    Public WithEvents MpsPhrases As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents txtRelevance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sldRelevance As Galtarix.Shared.TrackBar
    Friend WithEvents picNotFlag As System.Windows.Forms.PictureBox
    Friend WithEvents MpsPhrases_Panel As System.Windows.Forms.Panel
    Friend WithEvents chkSearchExact As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgInstruction))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSetNotFlag = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddPhrase = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeletePhrase = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.MpsPhrases_Panel = New System.Windows.Forms.Panel()
        Me.MpsPhrases = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.picNotFlag = New System.Windows.Forms.PictureBox()
        Me.txtRelevance = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sldRelevance = New Galtarix.Shared.TrackBar()
        Me.chkSearchExact = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.MpsPhrases_Panel.SuspendLayout()
        CType(Me.MpsPhrases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNotFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRelevance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSearchExact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSetNotFlag
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnSetNotFlag.Appearance = Appearance1
        Me.btnSetNotFlag.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnSetNotFlag.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnSetNotFlag, "btnSetNotFlag")
        Me.btnSetNotFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSetNotFlag.Name = "btnSetNotFlag"
        Me.ToolTip1.SetToolTip(Me.btnSetNotFlag, resources.GetString("btnSetNotFlag.ToolTip"))
        '
        'btnAddPhrase
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnAddPhrase.Appearance = Appearance2
        Me.btnAddPhrase.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddPhrase.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnAddPhrase, "btnAddPhrase")
        Me.btnAddPhrase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddPhrase.Name = "btnAddPhrase"
        Me.ToolTip1.SetToolTip(Me.btnAddPhrase, resources.GetString("btnAddPhrase.ToolTip"))
        '
        'btnDeletePhrase
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnDeletePhrase.Appearance = Appearance3
        Me.btnDeletePhrase.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeletePhrase.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnDeletePhrase, "btnDeletePhrase")
        Me.btnDeletePhrase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeletePhrase.Name = "btnDeletePhrase"
        Me.ToolTip1.SetToolTip(Me.btnDeletePhrase, resources.GetString("btnDeletePhrase.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'Frame1
        '
        Me.Frame1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.MpsPhrases_Panel)
        Me.Frame1.Controls.Add(Me.btnSetNotFlag)
        Me.Frame1.Controls.Add(Me.btnDeletePhrase)
        Me.Frame1.Controls.Add(Me.btnAddPhrase)
        Me.Frame1.Controls.Add(Me.picNotFlag)
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'MpsPhrases_Panel
        '
        Me.MpsPhrases_Panel.Controls.Add(Me.MpsPhrases)
        resources.ApplyResources(Me.MpsPhrases_Panel, "MpsPhrases_Panel")
        Me.MpsPhrases_Panel.Name = "MpsPhrases_Panel"
        '
        'MpsPhrases
        '
        resources.ApplyResources(Me.MpsPhrases, "MpsPhrases")
        Me.MpsPhrases.Name = "MpsPhrases"
        Me.MpsPhrases.OcxState = CType(resources.GetObject("MpsPhrases.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'picNotFlag
        '
        Me.picNotFlag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picNotFlag, "picNotFlag")
        Me.picNotFlag.Name = "picNotFlag"
        Me.picNotFlag.TabStop = False
        '
        'txtRelevance
        '
        Me.txtRelevance.AcceptsReturn = True
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.txtRelevance.Appearance = Appearance5
        resources.ApplyResources(Me.txtRelevance, "txtRelevance")
        Me.txtRelevance.BackColor = System.Drawing.SystemColors.Window
        Me.txtRelevance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRelevance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRelevance.MaxLength = 0
        Me.txtRelevance.Name = "txtRelevance"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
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
        'sldRelevance
        '
        Me.sldRelevance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.sldRelevance, "sldRelevance")
        Me.sldRelevance.LargeChange = 20
        Me.sldRelevance.Maximum = 100
        Me.sldRelevance.Minimum = -100
        Me.sldRelevance.Name = "sldRelevance"
        Me.sldRelevance.TickFrequency = 20
        Me.sldRelevance.Value = -100
        '
        'chkSearchExact
        '
        resources.ApplyResources(Me.chkSearchExact, "chkSearchExact")
        Me.chkSearchExact.Name = "chkSearchExact"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnHelp.Appearance = Appearance7
        Me.btnHelp.Name = "btnHelp"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Name = "btnOK"
        '
        'dlgInstruction
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkSearchExact)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRelevance)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.sldRelevance)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgInstruction"
        Me.ShowInTaskbar = False
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.MpsPhrases_Panel.ResumeLayout(False)
        CType(Me.MpsPhrases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNotFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRelevance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSearchExact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
