<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabOrder
    Inherits System.Windows.Forms.Form
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents picField As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picButton As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picTable As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents FieldList As Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents picGroup As Infragistics.Win.UltraWinEditors.UltraPictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabOrder))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.btnUp = New Infragistics.Win.Misc.UltraButton
        Me.btnDown = New Infragistics.Win.Misc.UltraButton
        Me.btnDefault = New Infragistics.Win.Misc.UltraButton
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.picField = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.picButton = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.picTable = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.picGroup = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.FieldList = New Memphis.TreeGrid.AxMpsTreeGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.FieldList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnUp.Appearance = Appearance1
        Me.btnUp.Name = "btnUp"
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnDown.Appearance = Appearance2
        Me.btnDown.Name = "btnDown"
        '
        'btnDefault
        '
        resources.ApplyResources(Me.btnDefault, "btnDefault")
        Me.btnDefault.Name = "btnDefault"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnHelp.Appearance = Appearance3
        Me.btnHelp.Name = "btnHelp"
        '
        'picField
        '
        Me.picField.BorderShadowColor = System.Drawing.Color.Empty
        Me.picField.Image = CType(resources.GetObject("picField.Image"), Object)
        resources.ApplyResources(Me.picField, "picField")
        Me.picField.Name = "picField"
        '
        'picButton
        '
        Me.picButton.BorderShadowColor = System.Drawing.Color.Empty
        Me.picButton.Image = CType(resources.GetObject("picButton.Image"), Object)
        resources.ApplyResources(Me.picButton, "picButton")
        Me.picButton.Name = "picButton"
        '
        'picTable
        '
        Me.picTable.BorderShadowColor = System.Drawing.Color.Empty
        Me.picTable.Image = CType(resources.GetObject("picTable.Image"), Object)
        resources.ApplyResources(Me.picTable, "picTable")
        Me.picTable.Name = "picTable"
        '
        'picGroup
        '
        Me.picGroup.BorderShadowColor = System.Drawing.Color.Empty
        Me.picGroup.Image = CType(resources.GetObject("picGroup.Image"), Object)
        resources.ApplyResources(Me.picGroup, "picGroup")
        Me.picGroup.Name = "picGroup"
        '
        'FieldList
        '
        resources.ApplyResources(Me.FieldList, "FieldList")
        Me.FieldList.Name = "FieldList"
        Me.FieldList.OcxState = CType(resources.GetObject("FieldList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.FieldList)
        Me.Panel1.Name = "Panel1"
        '
        'frmTabOrder
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picGroup)
        Me.Controls.Add(Me.picTable)
        Me.Controls.Add(Me.picButton)
        Me.Controls.Add(Me.picField)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = REG_NAME
        Me.ShowInTaskbar = False
        CType(Me.FieldList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
