<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCustomizeHotkeys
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
    Friend WithEvents openSettingFileDialog As System.Windows.Forms.OpenFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCustomizeHotkeys))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Resets all- shortcut keys, hot keys, and menu customizations-to their default valu" & _
                "es.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Saves the shortcut settings file so it can be used on another computer running Do" & _
                "cument Review.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imports a selected shortcut settings file and overrides the current shortcut keys" & _
                ", hot keys and menu customizations.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Allows or restricts operators to modify the shortcut keys, and hot keys and menu " & _
                "customizations.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("This option enables you to define a custom menu for Document Review module.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enables users to delete a selected  custom menu from list.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enables users to add a new custom menu.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.openSettingFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.tablePanelOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.grpOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnReset = New Infragistics.Win.Misc.UltraButton()
        Me.btnExport = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.chkAllowCustomize = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CtlCustomizeHotkeysGrid1 = New Galtarix.Shared.ctlCustomizeHotkeysGrid()
        Me.saveSettingFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.chkCustomMenu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.ctlCustomizeHotkeys_Fill_Panel = New System.Windows.Forms.Panel()
        Me.grpCustomMenu = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tablePanelCustomMenu = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCommandLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.lblCommand = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnMenuLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.lblMenu = New Infragistics.Win.Misc.UltraLabel()
        Me.tablePanelOptions.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        Me.ctlCustomizeHotkeys_Fill_Panel.SuspendLayout()
        CType(Me.grpCustomMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCustomMenu.SuspendLayout()
        Me.tablePanelCustomMenu.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tablePanelOptions
        '
        resources.ApplyResources(Me.tablePanelOptions, "tablePanelOptions")
        Me.tablePanelOptions.Controls.Add(Me.grpOptions, 0, 0)
        Me.tablePanelOptions.Name = "tablePanelOptions"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.btnReset)
        Me.grpOptions.Controls.Add(Me.btnExport)
        Me.grpOptions.Controls.Add(Me.btnImport)
        Me.grpOptions.Controls.Add(Me.chkAllowCustomize)
        resources.ApplyResources(Me.grpOptions, "grpOptions")
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnReset.Appearance = Appearance1
        Me.btnReset.Name = "btnReset"
        resources.ApplyResources(UltraToolTipInfo4, "UltraToolTipInfo4")
        Me.UltraToolTipManager.SetUltraToolTip(Me.btnReset, UltraToolTipInfo4)
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Appearance4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.btnExport.Appearance = Appearance4
        Me.btnExport.Name = "btnExport"
        resources.ApplyResources(UltraToolTipInfo5, "UltraToolTipInfo5")
        Me.UltraToolTipManager.SetUltraToolTip(Me.btnExport, UltraToolTipInfo5)
        '
        'btnImport
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        Me.btnImport.Appearance = Appearance10
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.Name = "btnImport"
        resources.ApplyResources(UltraToolTipInfo6, "UltraToolTipInfo6")
        Me.UltraToolTipManager.SetUltraToolTip(Me.btnImport, UltraToolTipInfo6)
        '
        'chkAllowCustomize
        '
        Me.chkAllowCustomize.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowCustomize.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllowCustomize, "chkAllowCustomize")
        Me.chkAllowCustomize.Name = "chkAllowCustomize"
        resources.ApplyResources(UltraToolTipInfo7, "UltraToolTipInfo7")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkAllowCustomize, UltraToolTipInfo7)
        '
        'CtlCustomizeHotkeysGrid1
        '
        resources.ApplyResources(Me.CtlCustomizeHotkeysGrid1, "CtlCustomizeHotkeysGrid1")
        Me.CtlCustomizeHotkeysGrid1.DataSource = resources.GetObject("CtlCustomizeHotkeysGrid1.DataSource")
        Me.CtlCustomizeHotkeysGrid1.Name = "CtlCustomizeHotkeysGrid1"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.AutoPopDelay = 7000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager.InitialDelay = 1200
        '
        'chkCustomMenu
        '
        Me.chkCustomMenu.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomMenu.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkCustomMenu, "chkCustomMenu")
        Me.chkCustomMenu.Name = "chkCustomMenu"
        resources.ApplyResources(UltraToolTipInfo3, "UltraToolTipInfo3")
        Me.UltraToolTipManager.SetUltraToolTip(Me.chkCustomMenu, UltraToolTipInfo3)
        '
        'btnDelete
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnDelete.Appearance = Appearance2
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager.SetUltraToolTip(Me.btnDelete, UltraToolTipInfo1)
        '
        'btnAdd
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance9
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.UltraToolTipManager.SetUltraToolTip(Me.btnAdd, UltraToolTipInfo2)
        '
        'ctlCustomizeHotkeys_Fill_Panel
        '
        Me.ctlCustomizeHotkeys_Fill_Panel.Controls.Add(Me.grpCustomMenu)
        Me.ctlCustomizeHotkeys_Fill_Panel.Controls.Add(Me.CtlCustomizeHotkeysGrid1)
        Me.ctlCustomizeHotkeys_Fill_Panel.Controls.Add(Me.tablePanelOptions)
        Me.ctlCustomizeHotkeys_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ctlCustomizeHotkeys_Fill_Panel, "ctlCustomizeHotkeys_Fill_Panel")
        Me.ctlCustomizeHotkeys_Fill_Panel.Name = "ctlCustomizeHotkeys_Fill_Panel"
        '
        'grpCustomMenu
        '
        resources.ApplyResources(Me.grpCustomMenu, "grpCustomMenu")
        Me.grpCustomMenu.Controls.Add(Me.tablePanelCustomMenu)
        Me.grpCustomMenu.Name = "grpCustomMenu"
        Me.grpCustomMenu.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'tablePanelCustomMenu
        '
        Me.tablePanelCustomMenu.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tablePanelCustomMenu, "tablePanelCustomMenu")
        Me.tablePanelCustomMenu.Controls.Add(Me.Panel2, 1, 0)
        Me.tablePanelCustomMenu.Controls.Add(Me.Panel1, 0, 0)
        Me.tablePanelCustomMenu.Name = "tablePanelCustomMenu"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCommandLocalizations)
        Me.Panel2.Controls.Add(Me.lblCommand)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnAdd)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'btnCommandLocalizations
        '
        Appearance12.Image = My.Resources.Localization
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnCommandLocalizations.Appearance = Appearance12
        Me.btnCommandLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnCommandLocalizations, "btnCommandLocalizations")
        Me.btnCommandLocalizations.Name = "btnCommandLocalizations"
        '
        'lblCommand
        '
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "FontData|"
        Me.lblCommand.Appearance = Appearance3
        Me.lblCommand.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCommand, "lblCommand")
        Me.lblCommand.Name = "lblCommand"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnMenuLocalizations)
        Me.Panel1.Controls.Add(Me.chkCustomMenu)
        Me.Panel1.Controls.Add(Me.lblMenu)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnMenuLocalizations
        '
        Appearance7.Image = My.Resources.Localization
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.btnMenuLocalizations.Appearance = Appearance7
        Me.btnMenuLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnMenuLocalizations, "btnMenuLocalizations")
        Me.btnMenuLocalizations.Name = "btnMenuLocalizations"
        '
        'lblMenu
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "FontData|"
        Me.lblMenu.Appearance = Appearance5
        Me.lblMenu.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMenu, "lblMenu")
        Me.lblMenu.Name = "lblMenu"
        '
        'ctlCustomizeHotkeys
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ctlCustomizeHotkeys_Fill_Panel)
        Me.Name = "ctlCustomizeHotkeys"
        Me.tablePanelOptions.ResumeLayout(False)
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.ctlCustomizeHotkeys_Fill_Panel.ResumeLayout(False)
        CType(Me.grpCustomMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCustomMenu.ResumeLayout(False)
        Me.tablePanelCustomMenu.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tablePanelOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnReset As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAllowCustomize As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CtlCustomizeHotkeysGrid1 As Galtarix.Shared.ctlCustomizeHotkeysGrid
    Friend WithEvents saveSettingFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ctlCustomizeHotkeys_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpCustomMenu As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkCustomMenu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblMenu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblCommand As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tablePanelCustomMenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnMenuLocalizations As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCommandLocalizations As Infragistics.Win.Misc.UltraButton
End Class
