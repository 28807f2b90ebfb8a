<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlVerificationUserSettingsMisc
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlVerificationUserSettingsMisc))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optLeftMouse = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAllowScriptDebugging = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.optLeftMouse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.optLeftMouse)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optLeftMouse
        '
        resources.ApplyResources(Me.optLeftMouse, "optLeftMouse")
        Appearance3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.optLeftMouse.Appearance = Appearance3
        Me.optLeftMouse.BackColor = System.Drawing.Color.White
        Me.optLeftMouse.BackColorInternal = System.Drawing.Color.White
        Me.optLeftMouse.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optLeftMouse.ItemOrigin = New System.Drawing.Point(12, 0)
        ValueListItem1.DataValue = "Zoom"
        ValueListItem2.DataValue = "Pan"
        Me.optLeftMouse.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optLeftMouse.ItemSpacingVertical = 4
        Me.optLeftMouse.Name = "optLeftMouse"
        Me.optLeftMouse.TextIndentation = 6
        '
        'UltraLabel1
        '
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Appearance4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.UltraLabel1.Appearance = Appearance4
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.chkAllowScriptDebugging)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAllowScriptDebugging
        '
        resources.ApplyResources(Me.chkAllowScriptDebugging, "chkAllowScriptDebugging")
        Me.chkAllowScriptDebugging.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowScriptDebugging.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowScriptDebugging.Name = "chkAllowScriptDebugging"
        '
        'ctlVerificationUserSettingsMisc
        '
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Name = "ctlVerificationUserSettingsMisc"
        resources.ApplyResources(Me, "$this")
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.optLeftMouse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optLeftMouse As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAllowScriptDebugging As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
