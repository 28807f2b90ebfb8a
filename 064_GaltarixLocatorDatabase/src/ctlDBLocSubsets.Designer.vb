<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDBLocSubsets
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDBLocSubsets))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tgSubsets = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.picUnchecked = New System.Windows.Forms.PictureBox()
        Me.picChecked = New System.Windows.Forms.PictureBox()
        Me.picTriDisabled = New System.Windows.Forms.PictureBox()
        CType(Me.tgSubsets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTriDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tgSubsets
        '
        resources.ApplyResources(Me.tgSubsets, "tgSubsets")
        Me.tgSubsets.Name = "tgSubsets"
        Me.tgSubsets.OcxState = CType(resources.GetObject("tgSubsets.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnDel
        '
        resources.ApplyResources(Me.btnDel, "btnDel")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnDel.Appearance = Appearance1
        Me.btnDel.Name = "btnDel"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnAdd.Appearance = Appearance2
        Me.btnAdd.Name = "btnAdd"
        '
        'picUnchecked
        '
        resources.ApplyResources(Me.picUnchecked, "picUnchecked")
        Me.picUnchecked.Name = "picUnchecked"
        Me.picUnchecked.TabStop = False
        '
        'picChecked
        '
        resources.ApplyResources(Me.picChecked, "picChecked")
        Me.picChecked.Name = "picChecked"
        Me.picChecked.TabStop = False
        '
        'picTriDisabled
        '
        resources.ApplyResources(Me.picTriDisabled, "picTriDisabled")
        Me.picTriDisabled.Name = "picTriDisabled"
        Me.picTriDisabled.TabStop = False
        '
        'ctlDBLocSubsets
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picTriDisabled)
        Me.Controls.Add(Me.picUnchecked)
        Me.Controls.Add(Me.picChecked)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.tgSubsets)
        Me.Name = "ctlDBLocSubsets"
        CType(Me.tgSubsets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTriDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tgSubsets As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents picUnchecked As Windows.Forms.PictureBox
    Friend WithEvents picChecked As Windows.Forms.PictureBox
    Friend WithEvents picTriDisabled As Windows.Forms.PictureBox
End Class
