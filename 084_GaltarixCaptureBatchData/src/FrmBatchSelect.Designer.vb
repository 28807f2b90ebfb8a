Option Strict Off
Option Explicit On

Partial Friend Class FrmBatchSelect
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBatchSelect))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.lstBatches = New System.Windows.Forms.ListView()
        Me.imgSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnRefresh = New Infragistics.Win.Misc.UltraButton()
        Me.btnFilter = New Infragistics.Win.Misc.UltraButton()
        Me.cbEnableFilter = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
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
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Name = "btnOK"
        '
        'lstBatches
        '
        Me.lstBatches.AllowColumnReorder = True
        resources.ApplyResources(Me.lstBatches, "lstBatches")
        Me.lstBatches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstBatches.FullRowSelect = True
        Me.lstBatches.MultiSelect = False
        Me.lstBatches.Name = "lstBatches"
        Me.lstBatches.SmallImageList = Me.imgSmall
        Me.lstBatches.UseCompatibleStateImageBehavior = False
        Me.lstBatches.View = System.Windows.Forms.View.Details
        '
        'imgSmall
        '
        Me.imgSmall.ImageStream = CType(resources.GetObject("imgSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSmall.Images.SetKeyName(0, "")
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnRefresh
        '
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Me.btnRefresh.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRefresh.Name = "btnRefresh"
        '
        'btnFilter
        '
        resources.ApplyResources(Me.btnFilter, "btnFilter")
        Me.btnFilter.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFilter.Name = "btnFilter"
        '
        'cbEnableFilter
        '
        resources.ApplyResources(Me.cbEnableFilter, "cbEnableFilter")
        Me.cbEnableFilter.Name = "cbEnableFilter"
        Me.cbEnableFilter.UseVisualStyleBackColor = True
        '
        'FrmBatchSelect
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.lstBatches)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.cbEnableFilter)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBatchSelect"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Not _processColl Is Nothing Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_processColl)
        End If

        If Not _batchColl Is Nothing Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_batchColl)
        End If

        If Disposing Then

            If Not components Is Nothing Then
                components.Dispose()
            End If

        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstBatches As System.Windows.Forms.ListView
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnRefresh As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnFilter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbEnableFilter As System.Windows.Forms.CheckBox
    Friend WithEvents imgSmall As System.Windows.Forms.ImageList

#End Region
End Class
