<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgInvEval
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgInvEval))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnAddCustom = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lvwAvailableSubfields = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvwEvaluatorSubfields = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSubFields = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabSubFields = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEvaluatedSubFields = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Tree_Alternatives_Panel = New System.Windows.Forms.Panel()
        Me.Tree_Alternatives = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SubFieldSettings1 = New SubFieldSettings()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SubFieldSettings2 = New SubFieldSettings()
        Me.tabInvEval = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TestButtons1 = New TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.lvwAvailableSubfields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwEvaluatorSubfields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tabSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSubFields.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.grpEvaluatedSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEvaluatedSubFields.SuspendLayout()
        Me.Tree_Alternatives_Panel.SuspendLayout()
        CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.tabInvEval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabInvEval.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnRename)
        Me.UltraTabPageControl1.Controls.Add(Me.btnDelete)
        Me.UltraTabPageControl1.Controls.Add(Me.btnMoveDown)
        Me.UltraTabPageControl1.Controls.Add(Me.btnMoveUp)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddCustom)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAdd)
        Me.UltraTabPageControl1.Controls.Add(Me.btnRemove)
        Me.UltraTabPageControl1.Controls.Add(Me.lvwAvailableSubfields)
        Me.UltraTabPageControl1.Controls.Add(Me.lvwEvaluatorSubfields)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSubFields)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.btnRename.Name = "btnRename"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnAddCustom
        '
        resources.ApplyResources(Me.btnAddCustom, "btnAddCustom")
        Me.btnAddCustom.Name = "btnAddCustom"
        Me.btnAddCustom.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lvwAvailableSubfields
        '
        resources.ApplyResources(Me.lvwAvailableSubfields, "lvwAvailableSubfields")
        Me.lvwAvailableSubfields.ItemSettings.HideSelection = False
        Me.lvwAvailableSubfields.Name = "lvwAvailableSubfields"
        Me.lvwAvailableSubfields.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.lvwAvailableSubfields.ViewSettingsList.MultiColumn = False
        '
        'lvwEvaluatorSubfields
        '
        resources.ApplyResources(Me.lvwEvaluatorSubfields, "lvwEvaluatorSubfields")
        Me.lvwEvaluatorSubfields.ItemSettings.HideSelection = False
        Me.lvwEvaluatorSubfields.Name = "lvwEvaluatorSubfields"
        Me.lvwEvaluatorSubfields.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.lvwEvaluatorSubfields.ViewSettingsList.MultiColumn = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'lblSubFields
        '
        resources.ApplyResources(Me.lblSubFields, "lblSubFields")
        Me.lblSubFields.BackColor = System.Drawing.Color.Transparent
        Me.lblSubFields.Name = "lblSubFields"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.tabSubFields)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'tabSubFields
        '
        Me.tabSubFields.AllowTabClosing = False
        Me.tabSubFields.Controls.Add(Me.UltraTabSharedControlsPage2)
        resources.ApplyResources(Me.tabSubFields, "tabSubFields")
        Me.tabSubFields.MaxVisibleTabRows = 1
        Me.tabSubFields.Name = "tabSubFields"
        Me.tabSubFields.ScrollButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.tabSubFields.ScrollButtonTypes = Infragistics.Win.UltraWinTabs.ScrollButtonTypes.NextPrevious
        Me.tabSubFields.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabSubFields.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowFixed
        Me.tabSubFields.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop
        Me.tabSubFields.TabSize = New System.Drawing.Size(25, 120)
        Me.tabSubFields.TextOrientation = Infragistics.Win.UltraWinTabs.TextOrientation.VerticalLeftFacing
        '
        'UltraTabSharedControlsPage2
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage2, "UltraTabSharedControlsPage2")
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.grpEvaluatedSubFields)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'grpEvaluatedSubFields
        '
        resources.ApplyResources(Me.grpEvaluatedSubFields, "grpEvaluatedSubFields")
        Me.grpEvaluatedSubFields.Controls.Add(Me.Tree_Alternatives_Panel)
        Me.grpEvaluatedSubFields.Name = "grpEvaluatedSubFields"
        Me.grpEvaluatedSubFields.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Standard
        '
        'Tree_Alternatives_Panel
        '
        Me.Tree_Alternatives_Panel.Controls.Add(Me.Tree_Alternatives)
        resources.ApplyResources(Me.Tree_Alternatives_Panel, "Tree_Alternatives_Panel")
        Me.Tree_Alternatives_Panel.Name = "Tree_Alternatives_Panel"
        '
        'Tree_Alternatives
        '
        resources.ApplyResources(Me.Tree_Alternatives, "Tree_Alternatives")
        Me.Tree_Alternatives.Name = "Tree_Alternatives"
        Me.Tree_Alternatives.OcxState = CType(resources.GetObject("Tree_Alternatives.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.SubFieldSettings1)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'SubFieldSettings1
        '
        Me.SubFieldSettings1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SubFieldSettings1, "SubFieldSettings1")
        Me.SubFieldSettings1.Name = "SubFieldSettings1"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.SubFieldSettings2)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'SubFieldSettings2
        '
        Me.SubFieldSettings2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.SubFieldSettings2, "SubFieldSettings2")
        Me.SubFieldSettings2.Name = "SubFieldSettings2"
        '
        'tabInvEval
        '
        resources.ApplyResources(Me.tabInvEval, "tabInvEval")
        Me.tabInvEval.Controls.Add(Me.UltraTabPageControl1)
        Me.tabInvEval.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabInvEval.Controls.Add(Me.UltraTabPageControl2)
        Me.tabInvEval.Controls.Add(Me.UltraTabPageControl3)
        Me.tabInvEval.Name = "tabInvEval"
        Me.tabInvEval.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabInvEval.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.Key = "TAB_SUBFIELDS"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab3.Key = "TAB_SETTINGS"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab2.Key = "TAB_TEST"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabInvEval.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab3, UltraTab2})
        Me.tabInvEval.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        '
        'dlgInvEval
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TestButtons1)
        Me.Controls.Add(Me.tabInvEval)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgInvEval"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.lvwAvailableSubfields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwEvaluatorSubfields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.tabSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSubFields.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.grpEvaluatedSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEvaluatedSubFields.ResumeLayout(False)
        Me.Tree_Alternatives_Panel.ResumeLayout(False)
        CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.tabInvEval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabInvEval.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabInvEval As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabSubFields As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblSubFields As Label
    Friend WithEvents btnAddCustom As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnRemove As Button
    Friend WithEvents lvwAvailableSubfields As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvwEvaluatorSubfields As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents Label1 As Label
    Friend WithEvents grpEvaluatedSubFields As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Tree_Alternatives_Panel As Panel
    Friend WithEvents SubFieldSettings1 As SubFieldSettings
    Friend WithEvents SubFieldSettings2 As SubFieldSettings
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents Tree_Alternatives As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnRename As Button
    Friend WithEvents TestButtons1 As TestButtons
End Class
