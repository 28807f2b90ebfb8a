<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLocatorIndependentSubfieldsTest
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tree_Alternatives As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents Tree_Alternatives_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpAlternatives As Infragistics.Win.Misc.UltraGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocatorIndependentSubfieldsTest))
        Me.Tree_Alternatives = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.Tree_Alternatives_Panel = New System.Windows.Forms.Panel()
        Me.grpAlternatives = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tree_Alternatives_Panel.SuspendLayout()
        CType(Me.grpAlternatives, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAlternatives.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tree_Alternatives
        '
        resources.ApplyResources(Me.Tree_Alternatives, "Tree_Alternatives")
        Me.Tree_Alternatives.Name = "Tree_Alternatives"
        Me.Tree_Alternatives.OcxState = CType(resources.GetObject("Tree_Alternatives.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Tree_Alternatives_Panel
        '
        Me.Tree_Alternatives_Panel.Controls.Add(Me.Tree_Alternatives)
        resources.ApplyResources(Me.Tree_Alternatives_Panel, "Tree_Alternatives_Panel")
        Me.Tree_Alternatives_Panel.Name = "Tree_Alternatives_Panel"
        '
        'grpAlternatives
        '
        resources.ApplyResources(Me.grpAlternatives, "grpAlternatives")
        Me.grpAlternatives.Controls.Add(Me.Tree_Alternatives_Panel)
        Me.grpAlternatives.Name = "grpAlternatives"
        Me.grpAlternatives.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ctlLocatorTest
        '
        Me.Controls.Add(Me.grpAlternatives)
        Me.Name = "ctlLocatorTest"
        resources.ApplyResources(Me, "$this")
        CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tree_Alternatives_Panel.ResumeLayout(False)
        CType(Me.grpAlternatives, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAlternatives.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
