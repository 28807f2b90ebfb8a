<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlVerificationUserSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ucpVerifiedText As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ucpVerifiedViewer As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents ucpNotVerifiedViewer As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents ucpNotVerifiedText As Infragistics.Win.UltraWinEditors.UltraColorPicker

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlVerificationUserSettings))
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.ucpVerifiedViewer = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.ucpVerifiedText = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.ucpNotVerifiedViewer = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.ucpNotVerifiedText = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.ucpVerifiedViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucpVerifiedText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.ucpNotVerifiedViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucpNotVerifiedText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.ucpVerifiedViewer)
        Me.UltraGroupBox2.Controls.Add(Me.ucpVerifiedText)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraLabel3
        '
        resources.ApplyResources(Appearance29, "Appearance1")
        resources.ApplyResources(Appearance29.FontData, "Appearance1.FontData")
        CType(Appearance29, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.UltraLabel3.Appearance = Appearance29
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance5, "Appearance2")
        resources.ApplyResources(Appearance5.FontData, "Appearance2.FontData")
        CType(Appearance5, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'ucpVerifiedViewer
        '
        resources.ApplyResources(Me.ucpVerifiedViewer, "ucpVerifiedViewer")
        Me.ucpVerifiedViewer.Name = "ucpVerifiedViewer"
        '
        'ucpVerifiedText
        '
        resources.ApplyResources(Me.ucpVerifiedText, "ucpVerifiedText")
        Me.ucpVerifiedText.Name = "ucpVerifiedText"
        '
        'UltraGroupBox3
        '
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox3.Controls.Add(Me.ucpNotVerifiedViewer)
        Me.UltraGroupBox3.Controls.Add(Me.ucpNotVerifiedText)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraLabel2
        '
        resources.ApplyResources(Appearance6, "Appearance3")
        resources.ApplyResources(Appearance6.FontData, "Appearance3.FontData")
        CType(Appearance6, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.UltraLabel2.Appearance = Appearance6
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraLabel4
        '
        resources.ApplyResources(Appearance8, "Appearance4")
        resources.ApplyResources(Appearance8.FontData, "Appearance4.FontData")
        CType(Appearance8, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.UltraLabel4.Appearance = Appearance8
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'ucpNotVerifiedViewer
        '
        resources.ApplyResources(Me.ucpNotVerifiedViewer, "ucpNotVerifiedViewer")
        Me.ucpNotVerifiedViewer.Name = "ucpNotVerifiedViewer"
        '
        'ucpNotVerifiedText
        '
        resources.ApplyResources(Me.ucpNotVerifiedText, "ucpNotVerifiedText")
        Me.ucpNotVerifiedText.Name = "ucpNotVerifiedText"
        '
        'ctlVerificationUserSettings
        '
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Name = "ctlVerificationUserSettings"
        resources.ApplyResources(Me, "$this")
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.ucpVerifiedViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucpVerifiedText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.ucpNotVerifiedViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucpNotVerifiedText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
