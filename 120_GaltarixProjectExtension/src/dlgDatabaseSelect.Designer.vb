<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDatabaseSelect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDatabaseSelect))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("uosDbType.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.textboxDatabaseName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ugbDBType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.uosDbType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.textboxDatabaseName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugbDBType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugbDBType.SuspendLayout()
        CType(Me.uosDbType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'textboxDatabaseName
        '
        resources.ApplyResources(Me.textboxDatabaseName, "textboxDatabaseName")
        Me.textboxDatabaseName.Name = "textboxDatabaseName"
        '
        'ugbDBType
        '
        resources.ApplyResources(Me.ugbDBType, "ugbDBType")
        Me.ugbDBType.Controls.Add(Me.uosDbType)
        Me.ugbDBType.Name = "ugbDBType"
        Me.ugbDBType.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'uosDbType
        '
        resources.ApplyResources(Me.uosDbType, "uosDbType")
        Me.uosDbType.BackColor = System.Drawing.Color.Transparent
        Me.uosDbType.BackColorInternal = System.Drawing.Color.Transparent
        Me.uosDbType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = 4
        resources.ApplyResources(ValueListItem1, "ValueListItem2")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = 0
        resources.ApplyResources(ValueListItem2, "ValueListItem3")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = 2
        resources.ApplyResources(ValueListItem3, "ValueListItem1")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.DataValue = 1
        resources.ApplyResources(ValueListItem4, "ValueListItem4")
        ValueListItem4.ForceApplyResources = ""
        Me.uosDbType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.uosDbType.ItemSpacingVertical = 8
        Me.uosDbType.Name = "uosDbType"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.uosDbType, UltraToolTipInfo1)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.textboxDatabaseName)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance5
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgDatabaseSelect
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.ugbDBType)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDatabaseSelect"
        Me.ShowInTaskbar = False
        CType(Me.textboxDatabaseName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugbDBType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugbDBType.ResumeLayout(False)
        CType(Me.uosDbType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents textboxDatabaseName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ugbDBType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uosDbType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
End Class
