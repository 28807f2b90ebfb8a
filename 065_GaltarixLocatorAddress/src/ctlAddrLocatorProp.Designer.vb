<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlAddrLocatorProp
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAddrLocatorProp))
        Me.grpDatabase = New System.Windows.Forms.GroupBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.cmbDatabase = New System.Windows.Forms.ComboBox()
        Me.grpDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDatabase
        '
        resources.ApplyResources(Me.grpDatabase, "grpDatabase")
        Me.grpDatabase.Controls.Add(Me.lblDatabase)
        Me.grpDatabase.Controls.Add(Me.cmbDatabase)
        Me.grpDatabase.Name = "grpDatabase"
        '
        'lblDatabase
        '
        resources.ApplyResources(Me.lblDatabase, "lblDatabase")
        Me.lblDatabase.Name = "lblDatabase"
        '
        'cmbDatabase
        '
        resources.ApplyResources(Me.cmbDatabase, "cmbDatabase")
        Me.cmbDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatabase.Name = "cmbDatabase"
        '
        'ctlAddrLocatorProp
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grpDatabase)
        Me.Name = "ctlAddrLocatorProp"
        Me.grpDatabase.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents grpDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents cmbDatabase As System.Windows.Forms.ComboBox
End Class
