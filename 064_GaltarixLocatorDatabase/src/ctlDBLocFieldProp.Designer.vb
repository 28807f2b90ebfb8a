<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDBLocFieldProp
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDBLocFieldProp))
        Me.Tree_Fields_Panel = New System.Windows.Forms.Panel()
        Me.Tree_Fields = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Tree_Groups_Panel = New System.Windows.Forms.Panel()
        Me.Tree_Groups = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.picChecked = New System.Windows.Forms.PictureBox()
        Me.picUnchecked = New System.Windows.Forms.PictureBox()
        Me.picCheckedDisabled = New System.Windows.Forms.PictureBox()
        Me.Tree_Fields_Panel.SuspendLayout()
        CType(Me.Tree_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tree_Groups_Panel.SuspendLayout()
        CType(Me.Tree_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCheckedDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tree_Fields_Panel
        '
        resources.ApplyResources(Me.Tree_Fields_Panel, "Tree_Fields_Panel")
        Me.Tree_Fields_Panel.Controls.Add(Me.Tree_Fields)
        Me.Tree_Fields_Panel.Name = "Tree_Fields_Panel"
        '
        'Tree_Fields
        '
        resources.ApplyResources(Me.Tree_Fields, "Tree_Fields")
        Me.Tree_Fields.Name = "Tree_Fields"
        Me.Tree_Fields.OcxState = CType(resources.GetObject("Tree_Fields.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Tree_Groups_Panel
        '
        resources.ApplyResources(Me.Tree_Groups_Panel, "Tree_Groups_Panel")
        Me.Tree_Groups_Panel.Controls.Add(Me.Tree_Groups)
        Me.Tree_Groups_Panel.Name = "Tree_Groups_Panel"
        '
        'Tree_Groups
        '
        resources.ApplyResources(Me.Tree_Groups, "Tree_Groups")
        Me.Tree_Groups.Name = "Tree_Groups"
        Me.Tree_Groups.OcxState = CType(resources.GetObject("Tree_Groups.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'picChecked
        '
        resources.ApplyResources(Me.picChecked, "picChecked")
        Me.picChecked.Name = "picChecked"
        Me.picChecked.TabStop = False
        '
        'picUnchecked
        '
        resources.ApplyResources(Me.picUnchecked, "picUnchecked")
        Me.picUnchecked.Name = "picUnchecked"
        Me.picUnchecked.TabStop = False
        '
        'picCheckedDisabled
        '
        resources.ApplyResources(Me.picCheckedDisabled, "picCheckedDisabled")
        Me.picCheckedDisabled.Name = "picCheckedDisabled"
        Me.picCheckedDisabled.TabStop = False
        '
        'ctlDBLocFieldProp
        '
        Me.Controls.Add(Me.picCheckedDisabled)
        Me.Controls.Add(Me.picUnchecked)
        Me.Controls.Add(Me.picChecked)
        Me.Controls.Add(Me.Tree_Groups_Panel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Tree_Fields_Panel)
        Me.Name = "ctlDBLocFieldProp"
        resources.ApplyResources(Me, "$this")
        Me.Tree_Fields_Panel.ResumeLayout(False)
        CType(Me.Tree_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tree_Groups_Panel.ResumeLayout(False)
        CType(Me.Tree_Groups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCheckedDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tree_Fields As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tree_Groups As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents picChecked As System.Windows.Forms.PictureBox
    Friend WithEvents picUnchecked As System.Windows.Forms.PictureBox
    Friend WithEvents picCheckedDisabled As System.Windows.Forms.PictureBox
    Friend WithEvents Tree_Fields_Panel As System.Windows.Forms.Panel
    Friend WithEvents Tree_Groups_Panel As System.Windows.Forms.Panel
End Class
