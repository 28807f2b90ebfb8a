Partial Class ctlZones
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

    Friend WithEvents TreeGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkLocalMatch As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TreeGrid_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbRegistration As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grbRegistration_Panel As System.Windows.Forms.Panel
    Friend WithEvents optRegistration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnConfig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyAsChild As Infragistics.Win.Misc.UltraButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlZones))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.TreeGrid = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton
        Me.btnRename = New Infragistics.Win.Misc.UltraButton
        Me.grbRegistration = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkLocalMatch = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optRegistration = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.TreeGrid_Panel = New System.Windows.Forms.Panel
        Me.grbRegistration_Panel = New System.Windows.Forms.Panel
        Me.btnConfig = New Infragistics.Win.Misc.UltraButton
        Me.btnCopyAsChild = New Infragistics.Win.Misc.UltraButton
        Me.grbReader_Panel = New System.Windows.Forms.Panel
        Me.grbReader = New Infragistics.Win.Misc.UltraGroupBox
        Me.optReader = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grbDocType = New Infragistics.Win.Misc.UltraGroupBox
        Me.SkipBacksideCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.DocumentTypeLabel = New System.Windows.Forms.Label
        Me.cmbDocType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbRegistration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbRegistration.SuspendLayout()
        CType(Me.chkLocalMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRegistration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeGrid_Panel.SuspendLayout()
        Me.grbRegistration_Panel.SuspendLayout()
        Me.grbReader_Panel.SuspendLayout()
        CType(Me.grbReader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbReader.SuspendLayout()
        CType(Me.optReader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbDocType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbDocType.SuspendLayout()
        CType(Me.SkipBacksideCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDocType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TreeGrid
        '
        resources.ApplyResources(Me.TreeGrid, "TreeGrid")
        Me.TreeGrid.Name = "TreeGrid"
        Me.TreeGrid.OcxState = CType(resources.GetObject("TreeGrid.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.btnInsert.Appearance = Appearance7
        Me.btnInsert.Name = "btnInsert"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = ""
        Me.btnDelete.Appearance = Appearance8
        Me.btnDelete.Name = "btnDelete"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance9
        Me.btnRename.Name = "btnRename"
        '
        'grbRegistration
        '
        Me.grbRegistration.Controls.Add(Me.chkLocalMatch)
        Me.grbRegistration.Controls.Add(Me.optRegistration)
        resources.ApplyResources(Me.grbRegistration, "grbRegistration")
        Me.grbRegistration.Name = "grbRegistration"
        Me.grbRegistration.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkLocalMatch
        '
        resources.ApplyResources(Me.chkLocalMatch, "chkLocalMatch")
        Me.chkLocalMatch.BackColor = System.Drawing.Color.Transparent
        Me.chkLocalMatch.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkLocalMatch.Name = "chkLocalMatch"
        '
        'optRegistration
        '
        Me.optRegistration.BackColor = System.Drawing.Color.Transparent
        Me.optRegistration.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRegistration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem6.DataValue = "None"
        resources.ApplyResources(ValueListItem6, "ValueListItem6")
        ValueListItem6.ForceApplyResources = ""
        ValueListItem7.DataValue = "Automatic"
        resources.ApplyResources(ValueListItem7, "ValueListItem7")
        ValueListItem7.ForceApplyResources = ""
        ValueListItem8.DataValue = "OCR"
        resources.ApplyResources(ValueListItem8, "ValueListItem8")
        ValueListItem8.ForceApplyResources = ""
        Me.optRegistration.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.optRegistration.ItemSpacingHorizontal = 16
        Me.optRegistration.ItemSpacingVertical = 4
        resources.ApplyResources(Me.optRegistration, "optRegistration")
        Me.optRegistration.Name = "optRegistration"
        '
        'TreeGrid_Panel
        '
        resources.ApplyResources(Me.TreeGrid_Panel, "TreeGrid_Panel")
        Me.TreeGrid_Panel.Controls.Add(Me.TreeGrid)
        Me.TreeGrid_Panel.Name = "TreeGrid_Panel"
        '
        'grbRegistration_Panel
        '
        resources.ApplyResources(Me.grbRegistration_Panel, "grbRegistration_Panel")
        Me.grbRegistration_Panel.Controls.Add(Me.grbRegistration)
        Me.grbRegistration_Panel.Name = "grbRegistration_Panel"
        '
        'btnConfig
        '
        resources.ApplyResources(Me.btnConfig, "btnConfig")
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = ""
        Me.btnConfig.Appearance = Appearance11
        Me.btnConfig.Name = "btnConfig"
        '
        'btnCopyAsChild
        '
        resources.ApplyResources(Me.btnCopyAsChild, "btnCopyAsChild")
        Appearance12.Image = resources.GetObject("Appearance12.Image")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = ""
        Me.btnCopyAsChild.Appearance = Appearance12
        Me.btnCopyAsChild.Name = "btnCopyAsChild"
        '
        'grbReader_Panel
        '
        resources.ApplyResources(Me.grbReader_Panel, "grbReader_Panel")
        Me.grbReader_Panel.Controls.Add(Me.grbReader)
        Me.grbReader_Panel.Name = "grbReader_Panel"
        '
        'grbReader
        '
        Me.grbReader.Controls.Add(Me.optReader)
        resources.ApplyResources(Me.grbReader, "grbReader")
        Me.grbReader.Name = "grbReader"
        Me.grbReader.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optReader
        '
        Me.optReader.BackColor = System.Drawing.Color.Transparent
        Me.optReader.BackColorInternal = System.Drawing.Color.Transparent
        Me.optReader.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem9.DataValue = "FieldReader"
        resources.ApplyResources(ValueListItem9, "ValueListItem9")
        ValueListItem9.ForceApplyResources = ""
        ValueListItem10.DataValue = "CheckReader"
        resources.ApplyResources(ValueListItem10, "ValueListItem10")
        ValueListItem10.ForceApplyResources = ""
        Me.optReader.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10})
        Me.optReader.ItemSpacingHorizontal = 4
        Me.optReader.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optReader, "optReader")
        Me.optReader.Name = "optReader"
        '
        'grbDocType
        '
        resources.ApplyResources(Me.grbDocType, "grbDocType")
        Me.grbDocType.Controls.Add(Me.SkipBacksideCheckEditor)
        Me.grbDocType.Controls.Add(Me.DocumentTypeLabel)
        Me.grbDocType.Controls.Add(Me.cmbDocType)
        Me.grbDocType.Name = "grbDocType"
        Me.grbDocType.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'SkipBacksideCheckEditor
        '
        resources.ApplyResources(Me.SkipBacksideCheckEditor, "SkipBacksideCheckEditor")
        Me.SkipBacksideCheckEditor.BackColor = System.Drawing.Color.Transparent
        Me.SkipBacksideCheckEditor.BackColorInternal = System.Drawing.Color.Transparent
        Me.SkipBacksideCheckEditor.Name = "SkipBacksideCheckEditor"
        '
        'DocumentTypeLabel
        '
        resources.ApplyResources(Me.DocumentTypeLabel, "DocumentTypeLabel")
        Me.DocumentTypeLabel.Name = "DocumentTypeLabel"
        '
        'cmbDocType
        '
        resources.ApplyResources(Me.cmbDocType, "cmbDocType")
        Me.cmbDocType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmbDocType.MaxLength = 0
        Me.cmbDocType.Name = "cmbDocType"
        '
        'ctlZones
        '
        Me.Controls.Add(Me.grbDocType)
        Me.Controls.Add(Me.grbReader_Panel)
        Me.Controls.Add(Me.btnCopyAsChild)
        Me.Controls.Add(Me.btnConfig)
        Me.Controls.Add(Me.grbRegistration_Panel)
        Me.Controls.Add(Me.TreeGrid_Panel)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnInsert)
        Me.Name = "ctlZones"
        resources.ApplyResources(Me, "$this")
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbRegistration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbRegistration.ResumeLayout(False)
        CType(Me.chkLocalMatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRegistration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeGrid_Panel.ResumeLayout(False)
        Me.grbRegistration_Panel.ResumeLayout(False)
        Me.grbReader_Panel.ResumeLayout(False)
        CType(Me.grbReader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbReader.ResumeLayout(False)
        CType(Me.optReader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbDocType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbDocType.ResumeLayout(False)
        Me.grbDocType.PerformLayout()
        CType(Me.SkipBacksideCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDocType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grbReader_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbReader As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReader As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grbDocType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbDocType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents SkipBacksideCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DocumentTypeLabel As System.Windows.Forms.Label

End Class
