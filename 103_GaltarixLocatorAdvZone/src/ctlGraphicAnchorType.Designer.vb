<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGraphicAnchorType
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGraphicAnchorType))
        Me.grpBLOBAnchorImage = New Infragistics.Win.Misc.UltraGroupBox()
        Me.numThreshold = New System.Windows.Forms.NumericUpDown()
        Me.lblThreshold = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBLOBAnchorImage.SuspendLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBLOBAnchorImage
        '
        resources.ApplyResources(Me.grpBLOBAnchorImage, "grpBLOBAnchorImage")
        Me.grpBLOBAnchorImage.Controls.Add(Me.numThreshold)
        Me.grpBLOBAnchorImage.Controls.Add(Me.lblThreshold)
        Me.grpBLOBAnchorImage.Controls.Add(Me.lblPercent)
        Me.grpBLOBAnchorImage.Name = "grpBLOBAnchorImage"
        Me.grpBLOBAnchorImage.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'numThreshold
        '
        resources.ApplyResources(Me.numThreshold, "numThreshold")
        Me.numThreshold.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numThreshold.Name = "numThreshold"
        Me.numThreshold.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'lblThreshold
        '
        resources.ApplyResources(Me.lblThreshold, "lblThreshold")
        Me.lblThreshold.BackColor = System.Drawing.Color.Transparent
        Me.lblThreshold.Name = "lblThreshold"
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.Name = "lblPercent"
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'ctlGraphicAnchorType
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBLOBAnchorImage)
        Me.Name = "ctlBLOBAnchorType"
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBLOBAnchorImage.ResumeLayout(False)
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBLOBAnchorImage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents numThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
