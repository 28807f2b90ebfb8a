Partial Class ctlGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TreeSamples As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents lblBRStatus As System.Windows.Forms.Label
    Friend WithEvents btnGenerateFO As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpBR As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TreeSamples_Panel As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneral))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.TreeSamples = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton
        Me.grpBR = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnGenerateFO = New Infragistics.Win.Misc.UltraButton
        Me.lblBRStatus = New System.Windows.Forms.Label
        Me.TreeSamples_Panel = New System.Windows.Forms.Panel
        CType(Me.TreeSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBR.SuspendLayout()
        Me.TreeSamples_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeSamples
        '
        resources.ApplyResources(Me.TreeSamples, "TreeSamples")
        Me.TreeSamples.Name = "TreeSamples"
        Me.TreeSamples.OcxState = CType(resources.GetObject("TreeSamples.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnDelete.Appearance = Appearance1
        Me.btnDelete.Name = "btnDelete"
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnInsert.Appearance = Appearance2
        Me.btnInsert.Name = "btnInsert"
        '
        'grpBR
        '
        resources.ApplyResources(Me.grpBR, "grpBR")
        Me.grpBR.Controls.Add(Me.btnGenerateFO)
        Me.grpBR.Controls.Add(Me.lblBRStatus)
        Me.grpBR.Name = "grpBR"
        Me.grpBR.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.OfficeXP
        '
        'btnGenerateFO
        '
        Me.btnGenerateFO.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnGenerateFO, "btnGenerateFO")
        Me.btnGenerateFO.Name = "btnGenerateFO"
        '
        'lblBRStatus
        '
        Me.lblBRStatus.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBRStatus, "lblBRStatus")
        Me.lblBRStatus.Name = "lblBRStatus"
        '
        'TreeSamples_Panel
        '
        resources.ApplyResources(Me.TreeSamples_Panel, "TreeSamples_Panel")
        Me.TreeSamples_Panel.Controls.Add(Me.TreeSamples)
        Me.TreeSamples_Panel.Name = "TreeSamples_Panel"
        '
        'ctlGeneral
        '
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.grpBR)
        Me.Controls.Add(Me.TreeSamples_Panel)
        Me.Name = "ctlGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.TreeSamples, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBR.ResumeLayout(False)
        Me.TreeSamples_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
