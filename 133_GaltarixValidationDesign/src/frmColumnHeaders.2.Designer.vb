<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumnHeaders
    Inherits Galtarix.Shared.BaseDialogs.frmOKCancel

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColumnHeaders))
        Me.UltraGridColumnHeaders = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.UltraGridColumnHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGridColumnHeaders
        '
        Me.UltraGridColumnHeaders.DisplayLayout.ColScrollRegions.AddNewForBand(0, False)
        Me.UltraGridColumnHeaders.DisplayLayout.ColScrollRegions(0).Padding = 0
        Me.UltraGridColumnHeaders.DisplayLayout.ColScrollRegions(0).Position = 0
        Me.UltraGridColumnHeaders.DisplayLayout.ColScrollRegions(0).RegionOrigin = 0
        Me.UltraGridColumnHeaders.DisplayLayout.ColScrollRegions(0).Visible = True
        resources.ApplyResources(Me.UltraGridColumnHeaders, "UltraGridColumnHeaders")
        Me.UltraGridColumnHeaders.Name = "UltraGridColumnHeaders"
        '
        'frmColumnHeaders
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGridColumnHeaders)
        Me.Name = "frmColumnHeaders"
        CType(Me.UltraGridColumnHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraGridColumnHeaders As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
