Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinEditors

Partial Class ctlGGLAdvanced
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
  Friend WithEvents txtEvalConf As UltraTextEditor
  Friend WithEvents gbxSearchConf_Panel As System.Windows.Forms.Panel
  Friend WithEvents gbxSearchConf As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents tbSearchConf As Galtarix.Shared.TrackBar
  Friend WithEvents txtSearchConf As UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGGLAdvanced))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gbWeakKeywordDict = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmbWeakKeywordDict = New System.Windows.Forms.ComboBox()
        Me.ErrorProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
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
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWeakKeywordDict.SuspendLayout()
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbEvalConf_Panel
        '
        Me.gbEvalConf_Panel.AccessibleDescription = Nothing
        Me.gbEvalConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbEvalConf_Panel, "gbEvalConf_Panel")
        Me.gbEvalConf_Panel.BackgroundImage = Nothing
        Me.gbEvalConf_Panel.Controls.Add(Me.gbEvalConf)
        Me.ErrorProvider2.SetError(Me.gbEvalConf_Panel, resources.GetString("gbEvalConf_Panel.Error"))
        Me.ErrorProvider1.SetError(Me.gbEvalConf_Panel, resources.GetString("gbEvalConf_Panel.Error1"))
        Me.gbEvalConf_Panel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.gbEvalConf_Panel, CType(resources.GetObject("gbEvalConf_Panel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.gbEvalConf_Panel, CType(resources.GetObject("gbEvalConf_Panel.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.gbEvalConf_Panel, CType(resources.GetObject("gbEvalConf_Panel.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.gbEvalConf_Panel, CType(resources.GetObject("gbEvalConf_Panel.IconPadding1"), Integer))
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
        Me.ErrorProvider2.SetError(Me.gbEvalConf, resources.GetString("gbEvalConf.Error"))
        Me.ErrorProvider1.SetError(Me.gbEvalConf, resources.GetString("gbEvalConf.Error1"))
        Me.gbEvalConf.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.gbEvalConf, CType(resources.GetObject("gbEvalConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.gbEvalConf, CType(resources.GetObject("gbEvalConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.gbEvalConf, CType(resources.GetObject("gbEvalConf.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.gbEvalConf, CType(resources.GetObject("gbEvalConf.IconPadding1"), Integer))
        Me.gbEvalConf.Name = "gbEvalConf"
        Me.gbEvalConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.StandardAlternate
        '
        'tbEvalConf
        '
        Me.tbEvalConf.AccessibleDescription = Nothing
        Me.tbEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbEvalConf, "tbEvalConf")
        Me.tbEvalConf.BackColor = System.Drawing.Color.Transparent
        Me.tbEvalConf.BackgroundImage = Nothing
        Me.ErrorProvider2.SetError(Me.tbEvalConf, resources.GetString("tbEvalConf.Error"))
        Me.ErrorProvider1.SetError(Me.tbEvalConf, resources.GetString("tbEvalConf.Error1"))
        Me.tbEvalConf.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.tbEvalConf, CType(resources.GetObject("tbEvalConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.tbEvalConf, CType(resources.GetObject("tbEvalConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.tbEvalConf, CType(resources.GetObject("tbEvalConf.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.tbEvalConf, CType(resources.GetObject("tbEvalConf.IconPadding1"), Integer))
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
        Me.ErrorProvider2.SetError(Me.txtEvalConf, resources.GetString("txtEvalConf.Error"))
        Me.ErrorProvider1.SetError(Me.txtEvalConf, resources.GetString("txtEvalConf.Error1"))
        Me.txtEvalConf.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.txtEvalConf, CType(resources.GetObject("txtEvalConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.txtEvalConf, CType(resources.GetObject("txtEvalConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtEvalConf, CType(resources.GetObject("txtEvalConf.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.txtEvalConf, CType(resources.GetObject("txtEvalConf.IconPadding1"), Integer))
        Me.txtEvalConf.Name = "txtEvalConf"
        '
        'gbxSearchConf_Panel
        '
        Me.gbxSearchConf_Panel.AccessibleDescription = Nothing
        Me.gbxSearchConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxSearchConf_Panel, "gbxSearchConf_Panel")
        Me.gbxSearchConf_Panel.BackgroundImage = Nothing
        Me.gbxSearchConf_Panel.Controls.Add(Me.gbxSearchConf)
        Me.ErrorProvider1.SetError(Me.gbxSearchConf_Panel, resources.GetString("gbxSearchConf_Panel.Error"))
        Me.ErrorProvider2.SetError(Me.gbxSearchConf_Panel, resources.GetString("gbxSearchConf_Panel.Error1"))
        Me.gbxSearchConf_Panel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.gbxSearchConf_Panel, CType(resources.GetObject("gbxSearchConf_Panel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.gbxSearchConf_Panel, CType(resources.GetObject("gbxSearchConf_Panel.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.gbxSearchConf_Panel, CType(resources.GetObject("gbxSearchConf_Panel.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.gbxSearchConf_Panel, CType(resources.GetObject("gbxSearchConf_Panel.IconPadding1"), Integer))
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
        Me.ErrorProvider2.SetError(Me.gbxSearchConf, resources.GetString("gbxSearchConf.Error"))
        Me.ErrorProvider1.SetError(Me.gbxSearchConf, resources.GetString("gbxSearchConf.Error1"))
        Me.gbxSearchConf.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.gbxSearchConf, CType(resources.GetObject("gbxSearchConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.gbxSearchConf, CType(resources.GetObject("gbxSearchConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.gbxSearchConf, CType(resources.GetObject("gbxSearchConf.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.gbxSearchConf, CType(resources.GetObject("gbxSearchConf.IconPadding1"), Integer))
        Me.gbxSearchConf.Name = "gbxSearchConf"
        Me.gbxSearchConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.StandardAlternate
        '
        'tbSearchConf
        '
        Me.tbSearchConf.AccessibleDescription = Nothing
        Me.tbSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbSearchConf, "tbSearchConf")
        Me.tbSearchConf.BackColor = System.Drawing.Color.Transparent
        Me.tbSearchConf.BackgroundImage = Nothing
        Me.ErrorProvider2.SetError(Me.tbSearchConf, resources.GetString("tbSearchConf.Error"))
        Me.ErrorProvider1.SetError(Me.tbSearchConf, resources.GetString("tbSearchConf.Error1"))
        Me.tbSearchConf.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.tbSearchConf, CType(resources.GetObject("tbSearchConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.tbSearchConf, CType(resources.GetObject("tbSearchConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.tbSearchConf, CType(resources.GetObject("tbSearchConf.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.tbSearchConf, CType(resources.GetObject("tbSearchConf.IconPadding1"), Integer))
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
        Me.ErrorProvider1.SetError(Me.txtSearchConf, resources.GetString("txtSearchConf.Error"))
        Me.ErrorProvider2.SetError(Me.txtSearchConf, resources.GetString("txtSearchConf.Error1"))
        Me.txtSearchConf.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.txtSearchConf, CType(resources.GetObject("txtSearchConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.txtSearchConf, CType(resources.GetObject("txtSearchConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtSearchConf, CType(resources.GetObject("txtSearchConf.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.txtSearchConf, CType(resources.GetObject("txtSearchConf.IconPadding1"), Integer))
        Me.txtSearchConf.Name = "txtSearchConf"
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.optTrainingType)
        Me.ErrorProvider2.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.ErrorProvider1.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error1"))
        Me.GroupBox1.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding1"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.StandardAlternate
        '
        'optTrainingType
        '
        Me.optTrainingType.AccessibleDescription = Nothing
        Me.optTrainingType.AccessibleName = Nothing
        resources.ApplyResources(Me.optTrainingType, "optTrainingType")
        Appearance1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.optTrainingType.Appearance = Appearance1
        Me.optTrainingType.BackColor = System.Drawing.Color.White
        Me.optTrainingType.BackColorInternal = System.Drawing.Color.White
        Me.optTrainingType.BackgroundImage = Nothing
        Me.optTrainingType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ErrorProvider2.SetError(Me.optTrainingType, resources.GetString("optTrainingType.Error"))
        Me.ErrorProvider1.SetError(Me.optTrainingType, resources.GetString("optTrainingType.Error1"))
        Me.optTrainingType.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.optTrainingType, CType(resources.GetObject("optTrainingType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.optTrainingType, CType(resources.GetObject("optTrainingType.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.optTrainingType, CType(resources.GetObject("optTrainingType.IconPadding"), Integer))
        Me.ErrorProvider2.SetIconPadding(Me.optTrainingType, CType(resources.GetObject("optTrainingType.IconPadding1"), Integer))
        ValueListItem1.DataValue = "Default Item"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem3.DataValue = "ValueListItem2"
        Me.optTrainingType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optTrainingType.ItemSpacingVertical = 8
        Me.optTrainingType.Name = "optTrainingType"
        Me.optTrainingType.TextIndentation = 8
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'gbWeakKeywordDict
        '
        Me.gbWeakKeywordDict.AccessibleDescription = Nothing
        Me.gbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.gbWeakKeywordDict, "gbWeakKeywordDict")
        Me.gbWeakKeywordDict.BackgroundImage = Nothing
        Me.gbWeakKeywordDict.Controls.Add(Me.cmbWeakKeywordDict)
        Me.ErrorProvider2.SetError(Me.gbWeakKeywordDict, resources.GetString("gbWeakKeywordDict.Error"))
        Me.ErrorProvider1.SetError(Me.gbWeakKeywordDict, resources.GetString("gbWeakKeywordDict.Error1"))
        Me.gbWeakKeywordDict.Font = Nothing
        Me.ErrorProvider2.SetIconAlignment(Me.gbWeakKeywordDict, CType(resources.GetObject("gbWeakKeywordDict.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconAlignment(Me.gbWeakKeywordDict, CType(resources.GetObject("gbWeakKeywordDict.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.gbWeakKeywordDict, CType(resources.GetObject("gbWeakKeywordDict.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.gbWeakKeywordDict, CType(resources.GetObject("gbWeakKeywordDict.IconPadding1"), Integer))
        Me.gbWeakKeywordDict.Name = "gbWeakKeywordDict"
        Me.gbWeakKeywordDict.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.StandardAlternate
        '
        'cmbWeakKeywordDict
        '
        Me.cmbWeakKeywordDict.AccessibleDescription = Nothing
        Me.cmbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbWeakKeywordDict, "cmbWeakKeywordDict")
        Me.cmbWeakKeywordDict.BackgroundImage = Nothing
        Me.cmbWeakKeywordDict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ErrorProvider2.SetError(Me.cmbWeakKeywordDict, resources.GetString("cmbWeakKeywordDict.Error"))
        Me.ErrorProvider1.SetError(Me.cmbWeakKeywordDict, resources.GetString("cmbWeakKeywordDict.Error1"))
        Me.cmbWeakKeywordDict.Font = Nothing
        Me.cmbWeakKeywordDict.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbWeakKeywordDict, CType(resources.GetObject("cmbWeakKeywordDict.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me.cmbWeakKeywordDict, CType(resources.GetObject("cmbWeakKeywordDict.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me.cmbWeakKeywordDict, CType(resources.GetObject("cmbWeakKeywordDict.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me.cmbWeakKeywordDict, CType(resources.GetObject("cmbWeakKeywordDict.IconPadding1"), Integer))
        Me.cmbWeakKeywordDict.Name = "cmbWeakKeywordDict"
        '
        'ErrorProvider2
        '
        Me.ErrorProvider2.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider2, "ErrorProvider2")
        '
        'ctlGGLAdvanced
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.gbWeakKeywordDict)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbEvalConf_Panel)
        Me.Controls.Add(Me.gbxSearchConf_Panel)
        Me.ErrorProvider2.SetError(Me, resources.GetString("$this.Error"))
        Me.ErrorProvider1.SetError(Me, resources.GetString("$this.Error1"))
        Me.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider2.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.ErrorProvider1.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding1"), Integer))
        Me.Name = "ctlGGLAdvanced"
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
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWeakKeywordDict.ResumeLayout(False)
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optTrainingType As UltraOptionSet
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents ErrorProvider2 As ErrorProvider
    Friend WithEvents gbWeakKeywordDict As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbWeakKeywordDict As ComboBox
End Class
