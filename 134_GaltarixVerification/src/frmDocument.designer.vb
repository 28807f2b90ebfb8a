<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocument
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Viewer As Galtarix.Memphis.Viewer.AxMpsViewer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocument))
        Me.Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Viewer
        '
        resources.ApplyResources(Me.Viewer, "Viewer")
        Me.Viewer.Name = "Viewer"
        Me.Viewer.OcxState = CType(resources.GetObject("Viewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'frmDocument
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Viewer)
        Me.MinimizeBox = False
        Me.Name = "frmDocument"
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
