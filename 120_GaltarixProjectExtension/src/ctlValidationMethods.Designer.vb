<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlValidationMethods
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MpsValMethodList_Panel As System.Windows.Forms.Panel

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlValidationMethods))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Einstellung definiert den ersten Validierungsschritt in dem Ordnerfelder auf" & _
                " dem Validierungsformular angezeigt werden.", Infragistics.Win.ToolTipImage.Default, "Mehrere Validierungsschritte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("lblInstances.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "Mehrere Validierungsschritte", Infragistics.Win.DefaultableBoolean.[Default])
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.MpsValMethodList_Panel = New System.Windows.Forms.Panel()
        Me.MpsValMethodList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.gbGeneral = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkExtractTables = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.nudValFolders = New System.Windows.Forms.NumericUpDown()
        Me.nudInstances = New System.Windows.Forms.NumericUpDown()
        Me.chkReclassify = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblValFolders = New System.Windows.Forms.Label()
        Me.lblInstances = New System.Windows.Forms.Label()
        Me.gbValMethods = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.MpsValMethodList_Panel.SuspendLayout()
        CType(Me.MpsValMethodList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGeneral.SuspendLayout()
        CType(Me.chkExtractTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudValFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInstances, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReclassify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbValMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbValMethods.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnProperties.Appearance = Appearance1
        Me.ErrorProvider1.SetError(Me.btnProperties, resources.GetString("btnProperties.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnProperties, CType(resources.GetObject("btnProperties.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnProperties, CType(resources.GetObject("btnProperties.IconPadding"), Integer))
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance2
        Me.ErrorProvider1.SetError(Me.btnRename, resources.GetString("btnRename.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnRename, CType(resources.GetObject("btnRename.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnRename, CType(resources.GetObject("btnRename.IconPadding"), Integer))
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.btnRemove.Appearance = Appearance3
        Me.ErrorProvider1.SetError(Me.btnRemove, resources.GetString("btnRemove.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnRemove, CType(resources.GetObject("btnRemove.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnRemove, CType(resources.GetObject("btnRemove.IconPadding"), Integer))
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnAdd.Appearance = Appearance4
        Me.ErrorProvider1.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"), Integer))
        Me.btnAdd.Name = "btnAdd"
        '
        'MpsValMethodList_Panel
        '
        resources.ApplyResources(Me.MpsValMethodList_Panel, "MpsValMethodList_Panel")
        Me.MpsValMethodList_Panel.Controls.Add(Me.MpsValMethodList)
        Me.ErrorProvider1.SetError(Me.MpsValMethodList_Panel, resources.GetString("MpsValMethodList_Panel.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.MpsValMethodList_Panel, CType(resources.GetObject("MpsValMethodList_Panel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.MpsValMethodList_Panel, CType(resources.GetObject("MpsValMethodList_Panel.IconPadding"), Integer))
        Me.MpsValMethodList_Panel.Name = "MpsValMethodList_Panel"
        '
        'MpsValMethodList
        '
        resources.ApplyResources(Me.MpsValMethodList, "MpsValMethodList")
        Me.ErrorProvider1.SetError(Me.MpsValMethodList, resources.GetString("MpsValMethodList.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.MpsValMethodList, CType(resources.GetObject("MpsValMethodList.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.MpsValMethodList, CType(resources.GetObject("MpsValMethodList.IconPadding"), Integer))
        Me.MpsValMethodList.Name = "MpsValMethodList"
        Me.MpsValMethodList.OcxState = CType(resources.GetObject("MpsValMethodList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'gbGeneral
        '
        resources.ApplyResources(Me.gbGeneral, "gbGeneral")
        Me.gbGeneral.Controls.Add(Me.chkExtractTables)
        Me.gbGeneral.Controls.Add(Me.nudValFolders)
        Me.gbGeneral.Controls.Add(Me.nudInstances)
        Me.gbGeneral.Controls.Add(Me.chkReclassify)
        Me.gbGeneral.Controls.Add(Me.lblValFolders)
        Me.gbGeneral.Controls.Add(Me.lblInstances)
        Me.ErrorProvider1.SetError(Me.gbGeneral, resources.GetString("gbGeneral.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.gbGeneral, CType(resources.GetObject("gbGeneral.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.gbGeneral, CType(resources.GetObject("gbGeneral.IconPadding"), Integer))
        Me.gbGeneral.Name = "gbGeneral"
        Me.gbGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkExtractTables
        '
        resources.ApplyResources(Me.chkExtractTables, "chkExtractTables")
        Me.chkExtractTables.BackColor = System.Drawing.Color.Transparent
        Me.chkExtractTables.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkExtractTables.Checked = True
        Me.chkExtractTables.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ErrorProvider1.SetError(Me.chkExtractTables, resources.GetString("chkExtractTables.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.chkExtractTables, CType(resources.GetObject("chkExtractTables.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.chkExtractTables, CType(resources.GetObject("chkExtractTables.IconPadding"), Integer))
        Me.chkExtractTables.Name = "chkExtractTables"
        '
        'nudValFolders
        '
        resources.ApplyResources(Me.nudValFolders, "nudValFolders")
        Me.nudValFolders.BackColor = System.Drawing.Color.White
        Me.ErrorProvider1.SetError(Me.nudValFolders, resources.GetString("nudValFolders.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.nudValFolders, CType(resources.GetObject("nudValFolders.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.nudValFolders, CType(resources.GetObject("nudValFolders.IconPadding"), Integer))
        Me.nudValFolders.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudValFolders.Name = "nudValFolders"
        Me.nudValFolders.ReadOnly = True
        Me.nudValFolders.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudInstances
        '
        resources.ApplyResources(Me.nudInstances, "nudInstances")
        Me.nudInstances.BackColor = System.Drawing.Color.White
        Me.ErrorProvider1.SetError(Me.nudInstances, resources.GetString("nudInstances.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.nudInstances, CType(resources.GetObject("nudInstances.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.nudInstances, CType(resources.GetObject("nudInstances.IconPadding"), Integer))
        Me.nudInstances.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInstances.Name = "nudInstances"
        Me.nudInstances.ReadOnly = True
        Me.nudInstances.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkReclassify
        '
        resources.ApplyResources(Me.chkReclassify, "chkReclassify")
        Me.chkReclassify.BackColor = System.Drawing.Color.Transparent
        Me.chkReclassify.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReclassify.Checked = True
        Me.chkReclassify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ErrorProvider1.SetError(Me.chkReclassify, resources.GetString("chkReclassify.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.chkReclassify, CType(resources.GetObject("chkReclassify.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.chkReclassify, CType(resources.GetObject("chkReclassify.IconPadding"), Integer))
        Me.chkReclassify.Name = "chkReclassify"
        '
        'lblValFolders
        '
        resources.ApplyResources(Me.lblValFolders, "lblValFolders")
        Me.lblValFolders.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider1.SetError(Me.lblValFolders, resources.GetString("lblValFolders.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblValFolders, CType(resources.GetObject("lblValFolders.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblValFolders, CType(resources.GetObject("lblValFolders.IconPadding"), Integer))
        Me.lblValFolders.Name = "lblValFolders"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblValFolders, UltraToolTipInfo1)
        '
        'lblInstances
        '
        resources.ApplyResources(Me.lblInstances, "lblInstances")
        Me.lblInstances.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider1.SetError(Me.lblInstances, resources.GetString("lblInstances.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblInstances, CType(resources.GetObject("lblInstances.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblInstances, CType(resources.GetObject("lblInstances.IconPadding"), Integer))
        Me.lblInstances.Name = "lblInstances"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInstances, UltraToolTipInfo2)
        '
        'gbValMethods
        '
        resources.ApplyResources(Me.gbValMethods, "gbValMethods")
        Me.gbValMethods.Controls.Add(Me.MpsValMethodList_Panel)
        Me.ErrorProvider1.SetError(Me.gbValMethods, resources.GetString("gbValMethods.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.gbValMethods, CType(resources.GetObject("gbValMethods.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.gbValMethods, CType(resources.GetObject("gbValMethods.IconPadding"), Integer))
        Me.gbValMethods.Name = "gbValMethods"
        Me.gbValMethods.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlValidationMethods
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.gbGeneral)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.gbValMethods)
        Me.ErrorProvider1.SetError(Me, resources.GetString("$this.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "ctlValidationMethods"
        Me.MpsValMethodList_Panel.ResumeLayout(False)
        CType(Me.MpsValMethodList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGeneral.ResumeLayout(False)
        CType(Me.chkExtractTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudValFolders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInstances, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReclassify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbValMethods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbValMethods.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbGeneral As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblInstances As System.Windows.Forms.Label
    Friend WithEvents nudInstances As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbValMethods As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkReclassify As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents nudValFolders As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblValFolders As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents MpsValMethodList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents chkExtractTables As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
