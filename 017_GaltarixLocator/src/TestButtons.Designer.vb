<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestButtons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestButtons))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me._testLocatorButton = New Galtarix.Locator.TestLocatorButton()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.pnlContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Appearance5.Image = 0
        resources.ApplyResources(Appearance5.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance5, "Appearance2")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnClose.Appearance = Appearance5
        Me.btnClose.Name = "btnClose"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance7.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance7, "Appearance5")
        Appearance7.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance7
        Me.btnHelp.Name = "btnHelp"
        '
        '_testLocatorButton
        '
        resources.ApplyResources(Me._testLocatorButton, "_testLocatorButton")
        Me._testLocatorButton.LocatorName = Nothing
        Me._testLocatorButton.Name = "_testLocatorButton"
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.btnClose)
        Me.pnlContainer.Controls.Add(Me._testLocatorButton)
        Me.pnlContainer.Controls.Add(Me.btnHelp)
        resources.ApplyResources(Me.pnlContainer, "pnlContainer")
        Me.pnlContainer.Name = "pnlContainer"
        '
        'TestButtons
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlContainer)
        Me.Name = "TestButtons"
        Me.pnlContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents _testLocatorButton As Galtarix.Locator.TestLocatorButton
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel

End Class
