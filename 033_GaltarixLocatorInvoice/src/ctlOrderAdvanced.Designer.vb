<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOrderAdvanced
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbEvalConf_Panel As System.Windows.Forms.Panel
    Friend WithEvents gbEvalConf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbEvalConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtEvalConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbxSearchConf_Panel As System.Windows.Forms.Panel
    Friend WithEvents gbxSearchConf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbSearchConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtSearchConf As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlOrderAdvanced))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.gbEvalConf_Panel = New System.Windows.Forms.Panel()
        Me.gbEvalConf = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbEvalConf = New Galtarix.Shared.TrackBar()
        Me.txtEvalConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxSearchConf_Panel = New System.Windows.Forms.Panel()
        Me.gbxSearchConf = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbSearchConf = New Galtarix.Shared.TrackBar()
        Me.txtSearchConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optTrainingType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbWeakKeywordDict = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmbWeakKeywordDict = New System.Windows.Forms.ComboBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.gbEvalConf_Panel.SuspendLayout()
        CType(Me.gbEvalConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEvalConf.SuspendLayout()
        CType(Me.txtEvalConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSearchConf_Panel.SuspendLayout()
        CType(Me.gbxSearchConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSearchConf.SuspendLayout()
        CType(Me.txtSearchConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.optTrainingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWeakKeywordDict.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbEvalConf_Panel
        '
        Me.gbEvalConf_Panel.AccessibleDescription = Nothing
        Me.gbEvalConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbEvalConf_Panel, "gbEvalConf_Panel")
        Me.gbEvalConf_Panel.BackgroundImage = Nothing
        Me.gbEvalConf_Panel.Controls.Add(Me.gbEvalConf)
        Me.gbEvalConf_Panel.Font = Nothing
        Me.gbEvalConf_Panel.Name = "gbEvalConf_Panel"
        '
        'gbEvalConf
        '
        Me.gbEvalConf.AccessibleDescription = Nothing
        Me.gbEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.gbEvalConf, "gbEvalConf")
        Me.gbEvalConf.BackgroundImage = Nothing
        Me.gbEvalConf.Controls.Add(Me.tbEvalConf)
        Me.gbEvalConf.Controls.Add(Me.txtEvalConf)
        Me.gbEvalConf.Font = Nothing
        Me.gbEvalConf.Name = "gbEvalConf"
        Me.gbEvalConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'tbEvalConf
        '
        Me.tbEvalConf.AccessibleDescription = Nothing
        Me.tbEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbEvalConf, "tbEvalConf")
        Me.tbEvalConf.BackColor = System.Drawing.Color.Transparent
        Me.tbEvalConf.BackgroundImage = Nothing
        Me.tbEvalConf.Font = Nothing
        Me.tbEvalConf.LargeChange = 10
        Me.tbEvalConf.Maximum = 100
        Me.tbEvalConf.Name = "tbEvalConf"
        Me.tbEvalConf.TickFrequency = 10
        '
        'txtEvalConf
        '
        Me.txtEvalConf.AccessibleDescription = Nothing
        Me.txtEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.txtEvalConf, "txtEvalConf")
        Me.txtEvalConf.BackgroundImage = Nothing
        Me.txtEvalConf.Font = Nothing
        Me.txtEvalConf.Name = "txtEvalConf"
        '
        'gbxSearchConf_Panel
        '
        Me.gbxSearchConf_Panel.AccessibleDescription = Nothing
        Me.gbxSearchConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxSearchConf_Panel, "gbxSearchConf_Panel")
        Me.gbxSearchConf_Panel.BackgroundImage = Nothing
        Me.gbxSearchConf_Panel.Controls.Add(Me.gbxSearchConf)
        Me.gbxSearchConf_Panel.Font = Nothing
        Me.gbxSearchConf_Panel.Name = "gbxSearchConf_Panel"
        '
        'gbxSearchConf
        '
        Me.gbxSearchConf.AccessibleDescription = Nothing
        Me.gbxSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxSearchConf, "gbxSearchConf")
        Me.gbxSearchConf.BackgroundImage = Nothing
        Me.gbxSearchConf.Controls.Add(Me.tbSearchConf)
        Me.gbxSearchConf.Controls.Add(Me.txtSearchConf)
        Me.gbxSearchConf.Font = Nothing
        Me.gbxSearchConf.Name = "gbxSearchConf"
        Me.gbxSearchConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'tbSearchConf
        '
        Me.tbSearchConf.AccessibleDescription = Nothing
        Me.tbSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbSearchConf, "tbSearchConf")
        Me.tbSearchConf.BackColor = System.Drawing.Color.Transparent
        Me.tbSearchConf.BackgroundImage = Nothing
        Me.tbSearchConf.Font = Nothing
        Me.tbSearchConf.LargeChange = 10
        Me.tbSearchConf.Maximum = 100
        Me.tbSearchConf.Name = "tbSearchConf"
        Me.tbSearchConf.TickFrequency = 10
        '
        'txtSearchConf
        '
        Me.txtSearchConf.AccessibleDescription = Nothing
        Me.txtSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.txtSearchConf, "txtSearchConf")
        Me.txtSearchConf.BackgroundImage = Nothing
        Me.txtSearchConf.Font = Nothing
        Me.txtSearchConf.Name = "txtSearchConf"
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.optTrainingType)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'optTrainingType
        '
        Me.optTrainingType.AccessibleDescription = Nothing
        Me.optTrainingType.AccessibleName = Nothing
        resources.ApplyResources(Me.optTrainingType, "optTrainingType")
        Appearance6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance6, "Appearance1")
        Appearance6.ForceApplyResources = ""
        Me.optTrainingType.Appearance = Appearance6
        Me.optTrainingType.BackColor = System.Drawing.Color.White
        Me.optTrainingType.BackColorInternal = System.Drawing.Color.White
        Me.optTrainingType.BackgroundImage = Nothing
        Me.optTrainingType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTrainingType.Font = Nothing
        ValueListItem4.DataValue = "Default Item"
        ValueListItem5.DataValue = "ValueListItem1"
        ValueListItem6.DataValue = "ValueListItem2"
        Me.optTrainingType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optTrainingType.ItemSpacingVertical = 8
        Me.optTrainingType.Name = "optTrainingType"
        Me.optTrainingType.TextIndentation = 8
        '
        'gbWeakKeywordDict
        '
        Me.gbWeakKeywordDict.AccessibleDescription = Nothing
        Me.gbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.gbWeakKeywordDict, "gbWeakKeywordDict")
        Me.gbWeakKeywordDict.BackgroundImage = Nothing
        Me.gbWeakKeywordDict.Controls.Add(Me.cmbWeakKeywordDict)
        Me.gbWeakKeywordDict.Font = Nothing
        Me.gbWeakKeywordDict.Name = "gbWeakKeywordDict"
        Me.gbWeakKeywordDict.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cmbWeakKeywordDict
        '
        Me.cmbWeakKeywordDict.AccessibleDescription = Nothing
        Me.cmbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbWeakKeywordDict, "cmbWeakKeywordDict")
        Me.cmbWeakKeywordDict.BackgroundImage = Nothing
        Me.cmbWeakKeywordDict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWeakKeywordDict.Font = Nothing
        Me.cmbWeakKeywordDict.FormattingEnabled = True
        Me.cmbWeakKeywordDict.Name = "cmbWeakKeywordDict"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ctlOrderAdvanced
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.gbWeakKeywordDict)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbEvalConf_Panel)
        Me.Controls.Add(Me.gbxSearchConf_Panel)
        Me.Font = Nothing
        Me.Name = "ctlOrderAdvanced"
        Me.gbEvalConf_Panel.ResumeLayout(False)
        CType(Me.gbEvalConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEvalConf.ResumeLayout(False)
        Me.gbEvalConf.PerformLayout()
        CType(Me.txtEvalConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSearchConf_Panel.ResumeLayout(False)
        CType(Me.gbxSearchConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSearchConf.ResumeLayout(False)
        Me.gbxSearchConf.PerformLayout()
        CType(Me.txtSearchConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.optTrainingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWeakKeywordDict.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optTrainingType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbWeakKeywordDict As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbWeakKeywordDict As System.Windows.Forms.ComboBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
