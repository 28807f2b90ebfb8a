<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBanking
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBanking))
        Me.Ctl_Banking_item4 = New Galtarix.Locator.Vendor.ctl_Banking_item()
        Me.Ctl_Banking_item3 = New Galtarix.Locator.Vendor.ctl_Banking_item()
        Me.Ctl_Banking_item2 = New Galtarix.Locator.Vendor.ctl_Banking_item()
        Me.Ctl_Banking_item1 = New Galtarix.Locator.Vendor.ctl_Banking_item()
        Me.SuspendLayout()
        '
        'Ctl_Banking_item4
        '
        Me.Ctl_Banking_item4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Ctl_Banking_item4, "Ctl_Banking_item4")
        Me.Ctl_Banking_item4.Name = "Ctl_Banking_item4"
        Me.Ctl_Banking_item4.value_Bonus = 0.74R
        Me.Ctl_Banking_item4.value_Threshold = 0.74R
        '
        'Ctl_Banking_item3
        '
        Me.Ctl_Banking_item3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Ctl_Banking_item3, "Ctl_Banking_item3")
        Me.Ctl_Banking_item3.Name = "Ctl_Banking_item3"
        Me.Ctl_Banking_item3.value_Bonus = 0.74R
        Me.Ctl_Banking_item3.value_Threshold = 0.74R
        '
        'Ctl_Banking_item2
        '
        Me.Ctl_Banking_item2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Ctl_Banking_item2, "Ctl_Banking_item2")
        Me.Ctl_Banking_item2.Name = "Ctl_Banking_item2"
        Me.Ctl_Banking_item2.value_Bonus = 0.74R
        Me.Ctl_Banking_item2.value_Threshold = 0.74R
        '
        'Ctl_Banking_item1
        '
        Me.Ctl_Banking_item1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Ctl_Banking_item1, "Ctl_Banking_item1")
        Me.Ctl_Banking_item1.Name = "Ctl_Banking_item1"
        Me.Ctl_Banking_item1.value_Bonus = 0.74R
        Me.Ctl_Banking_item1.value_Threshold = 0.74R
        '
        'ctlBanking
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Ctl_Banking_item4)
        Me.Controls.Add(Me.Ctl_Banking_item3)
        Me.Controls.Add(Me.Ctl_Banking_item2)
        Me.Controls.Add(Me.Ctl_Banking_item1)
        resources.ApplyResources(Me, "$this")
        Me.Name = "ctlBanking"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Ctl_Banking_item1 As ctl_Banking_item
    Friend WithEvents Ctl_Banking_item2 As ctl_Banking_item
    Friend WithEvents Ctl_Banking_item3 As ctl_Banking_item
    Friend WithEvents Ctl_Banking_item4 As ctl_Banking_item
End Class
