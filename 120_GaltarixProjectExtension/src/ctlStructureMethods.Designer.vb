<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlStructureMethods
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MpsValMethodList_Panel As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlStructureMethods))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.MpsValMethodList_Panel = New System.Windows.Forms.Panel()
        Me.MpsMethodList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.gbValMethods = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.chkForceValid = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gbGeneral = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblAutoNav = New System.Windows.Forms.Label()
        Me.optAutoNav = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkDisplayConfidence = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnHotkeys = New Infragistics.Win.Misc.UltraButton()
        Me.MpsValMethodList_Panel.SuspendLayout()
        CType(Me.MpsMethodList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbValMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbValMethods.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGeneral.SuspendLayout()
        CType(Me.optAutoNav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.btnProperties.Appearance = Appearance5
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance2
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.btnRemove.Appearance = Appearance3
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnAdd.Appearance = Appearance4
        Me.btnAdd.Name = "btnAdd"
        '
        'MpsValMethodList_Panel
        '
        Me.MpsValMethodList_Panel.Controls.Add(Me.MpsMethodList)
        resources.ApplyResources(Me.MpsValMethodList_Panel, "MpsValMethodList_Panel")
        Me.MpsValMethodList_Panel.Name = "MpsValMethodList_Panel"
        '
        'MpsMethodList
        '
        resources.ApplyResources(Me.MpsMethodList, "MpsMethodList")
        Me.MpsMethodList.Name = "MpsMethodList"
        Me.MpsMethodList.OcxState = CType(resources.GetObject("MpsMethodList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'gbValMethods
        '
        resources.ApplyResources(Me.gbValMethods, "gbValMethods")
        Me.gbValMethods.Controls.Add(Me.MpsValMethodList_Panel)
        Me.gbValMethods.Name = "gbValMethods"
        Me.gbValMethods.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BoldFont
        '
        'chkForceValid
        '
        Me.chkForceValid.BackColor = System.Drawing.Color.Transparent
        Me.chkForceValid.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkForceValid, "chkForceValid")
        Me.chkForceValid.Name = "chkForceValid"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'gbGeneral
        '
        resources.ApplyResources(Me.gbGeneral, "gbGeneral")
        Me.gbGeneral.BackgroundImage = Nothing
        Me.gbGeneral.Controls.Add(Me.lblAutoNav)
        Me.gbGeneral.Controls.Add(Me.optAutoNav)
        Me.gbGeneral.Controls.Add(Me.chkDisplayConfidence)
        Me.gbGeneral.Controls.Add(Me.chkForceValid)
        Me.gbGeneral.Name = "gbGeneral"
        Me.gbGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'lblAutoNav
        '
        Me.lblAutoNav.AccessibleDescription = Nothing
        Me.lblAutoNav.AccessibleName = Nothing
        resources.ApplyResources(Me.lblAutoNav, "lblAutoNav")
        Me.lblAutoNav.BackColor = System.Drawing.Color.LightGray
        Me.ErrorProvider1.SetError(Me.lblAutoNav, resources.GetString("lblAutoNav.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblAutoNav, CType(resources.GetObject("lblAutoNav.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblAutoNav, CType(resources.GetObject("lblAutoNav.IconPadding"), Integer))
        Me.lblAutoNav.Name = "lblAutoNav"
        '
        'optAutoNav
        '
        Me.optAutoNav.AccessibleDescription = Nothing
        Me.optAutoNav.AccessibleName = Nothing
        resources.ApplyResources(Me.optAutoNav, "optAutoNav")
        Me.optAutoNav.BackColor = System.Drawing.Color.Transparent
        Me.optAutoNav.BackColorInternal = System.Drawing.Color.Transparent
        Me.optAutoNav.BackgroundImage = Nothing
        Me.optAutoNav.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ErrorProvider1.SetError(Me.optAutoNav, resources.GetString("optAutoNav.Error"))
        Me.optAutoNav.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.optAutoNav, CType(resources.GetObject("optAutoNav.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.optAutoNav, CType(resources.GetObject("optAutoNav.IconPadding"), Integer))
        ValueListItem3.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optAutoNav.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem1, ValueListItem2})
        Me.optAutoNav.ItemSpacingVertical = 8
        Me.optAutoNav.Name = "optAutoNav"
        '
        'chkDisplayConfidence
        '
        Me.chkDisplayConfidence.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayConfidence.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDisplayConfidence, "chkDisplayConfidence")
        Me.chkDisplayConfidence.Name = "chkDisplayConfidence"
        '
        'btnHotkeys
        '
        resources.ApplyResources(Me.btnHotkeys, "btnHotkeys")
        Me.btnHotkeys.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnHotkeys.Name = "btnHotkeys"
        '
        'ctlStructureMethods
        '
        Me.Controls.Add(Me.btnHotkeys)
        Me.Controls.Add(Me.gbGeneral)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.gbValMethods)
        Me.Name = "ctlStructureMethods"
        resources.ApplyResources(Me, "$this")
        Me.MpsValMethodList_Panel.ResumeLayout(False)
        CType(Me.MpsMethodList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbValMethods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbValMethods.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGeneral.ResumeLayout(False)
        CType(Me.optAutoNav, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbValMethods As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents MpsMethodList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents gbGeneral As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkForceValid As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHotkeys As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkDisplayConfidence As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optAutoNav As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblAutoNav As System.Windows.Forms.Label
End Class
