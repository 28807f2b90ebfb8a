<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAmountsGeneral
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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents tbMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents gbxResults As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxResults_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpRounding_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpRounding As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grbAmountHandling As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkUseAutoAmountLocation As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbAmountFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPercentageFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents epCountry As System.Windows.Forms.ErrorProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAmountsGeneral))
        Me.gbxResults = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbMinConf = New Galtarix.Shared.TrackBar()
        Me.txtMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbxResults_Panel = New System.Windows.Forms.Panel()
        Me.grpRounding_Panel = New System.Windows.Forms.Panel()
        Me.grpRounding = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmbPercentageFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbAmountFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grbAmountHandling = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnCountrySettings = New System.Windows.Forms.Button()
        Me.clbCountries = New System.Windows.Forms.CheckedListBox()
        Me.chkUseAutoAmountLocation = New System.Windows.Forms.CheckBox()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epCountry = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults.SuspendLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults_Panel.SuspendLayout()
        Me.grpRounding_Panel.SuspendLayout()
        CType(Me.grpRounding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRounding.SuspendLayout()
        CType(Me.cmbPercentageFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAmountFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbAmountHandling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbAmountHandling.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxResults
        '
        Me.gbxResults.Controls.Add(Me.tbMinConf)
        Me.gbxResults.Controls.Add(Me.txtMinConf)
        Me.gbxResults.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gbxResults, "gbxResults")
        Me.gbxResults.Name = "gbxResults"
        Me.gbxResults.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbMinConf
        '
        Me.tbMinConf.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConf, "tbMinConf")
        Me.tbMinConf.LargeChange = 10
        Me.tbMinConf.Maximum = 100
        Me.tbMinConf.Name = "tbMinConf"
        Me.tbMinConf.TickFrequency = 10
        '
        'txtMinConf
        '
        resources.ApplyResources(Me.txtMinConf, "txtMinConf")
        Me.txtMinConf.Name = "txtMinConf"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'gbxResults_Panel
        '
        resources.ApplyResources(Me.gbxResults_Panel, "gbxResults_Panel")
        Me.gbxResults_Panel.Controls.Add(Me.gbxResults)
        Me.gbxResults_Panel.Name = "gbxResults_Panel"
        '
        'grpRounding_Panel
        '
        Me.grpRounding_Panel.Controls.Add(Me.grpRounding)
        resources.ApplyResources(Me.grpRounding_Panel, "grpRounding_Panel")
        Me.grpRounding_Panel.Name = "grpRounding_Panel"
        '
        'grpRounding
        '
        Me.grpRounding.Controls.Add(Me.cmbPercentageFormatter)
        Me.grpRounding.Controls.Add(Me.Label5)
        Me.grpRounding.Controls.Add(Me.cmbAmountFormatter)
        Me.grpRounding.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.grpRounding, "grpRounding")
        Me.grpRounding.Name = "grpRounding"
        Me.grpRounding.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cmbPercentageFormatter
        '
        resources.ApplyResources(Me.cmbPercentageFormatter, "cmbPercentageFormatter")
        Me.cmbPercentageFormatter.DropDownListWidth = -1
        Me.cmbPercentageFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbPercentageFormatter.MaxLength = 0
        Me.cmbPercentageFormatter.Name = "cmbPercentageFormatter"
        Me.cmbPercentageFormatter.ShowOverflowIndicator = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cmbAmountFormatter
        '
        resources.ApplyResources(Me.cmbAmountFormatter, "cmbAmountFormatter")
        Me.cmbAmountFormatter.DropDownListWidth = -1
        Me.cmbAmountFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbAmountFormatter.MaxLength = 0
        Me.cmbAmountFormatter.Name = "cmbAmountFormatter"
        Me.cmbAmountFormatter.ShowOverflowIndicator = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'grbAmountHandling
        '
        resources.ApplyResources(Me.grbAmountHandling, "grbAmountHandling")
        Me.grbAmountHandling.Controls.Add(Me.btnCountrySettings)
        Me.grbAmountHandling.Controls.Add(Me.clbCountries)
        Me.grbAmountHandling.Controls.Add(Me.chkUseAutoAmountLocation)
        Me.grbAmountHandling.Name = "grbAmountHandling"
        Me.grbAmountHandling.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnCountrySettings
        '
        resources.ApplyResources(Me.btnCountrySettings, "btnCountrySettings")
        Me.btnCountrySettings.Name = "btnCountrySettings"
        Me.btnCountrySettings.UseVisualStyleBackColor = True
        '
        'clbCountries
        '
        resources.ApplyResources(Me.clbCountries, "clbCountries")
        Me.clbCountries.CheckOnClick = True
        Me.clbCountries.FormattingEnabled = True
        Me.clbCountries.Name = "clbCountries"
        '
        'chkUseAutoAmountLocation
        '
        Me.chkUseAutoAmountLocation.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseAutoAmountLocation, "chkUseAutoAmountLocation")
        Me.chkUseAutoAmountLocation.Name = "chkUseAutoAmountLocation"
        Me.chkUseAutoAmountLocation.UseVisualStyleBackColor = False
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 25000
        Me.ToolTip2.InitialDelay = 500
        Me.ToolTip2.ReshowDelay = 100
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'epCountry
        '
        Me.epCountry.ContainerControl = Me
        resources.ApplyResources(Me.epCountry, "epCountry")
        '
        'ctlAmountsGeneral
        '
        Me.Controls.Add(Me.grbAmountHandling)
        Me.Controls.Add(Me.grpRounding_Panel)
        Me.Controls.Add(Me.gbxResults_Panel)
        Me.Name = "ctlAmountsGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults.ResumeLayout(False)
        Me.gbxResults.PerformLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults_Panel.ResumeLayout(False)
        Me.grpRounding_Panel.ResumeLayout(False)
        CType(Me.grpRounding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRounding.ResumeLayout(False)
        Me.grpRounding.PerformLayout()
        CType(Me.cmbPercentageFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAmountFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbAmountHandling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbAmountHandling.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCountrySettings As System.Windows.Forms.Button
    Friend WithEvents clbCountries As System.Windows.Forms.CheckedListBox

End Class
