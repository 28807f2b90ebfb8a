<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLineItemMatchingLoc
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLineItemMatchingLoc))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlGeneral1 = New Galtarix.Locator.LineItemMatching.ctlGeneral
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlDatabase1 = New Galtarix.Locator.LineItemMatching.ctlDatabase
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbxGeneral = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkStopTrainingAfterMaxNumOfDocs = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.nudMaximumNumberOfDocs = New System.Windows.Forms.NumericUpDown
        Me.lblCacheStepSize = New System.Windows.Forms.Label
        Me.lblCacheSize = New System.Windows.Forms.Label
        Me.nudCacheStepSize = New System.Windows.Forms.NumericUpDown
        Me.nudCacheSize = New System.Windows.Forms.NumericUpDown
        Me.chkUseModelFile = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseUnassistedTraining = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlDisambiguate1 = New Galtarix.Locator.LineItemMatching.ctlDisambiguate
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlTable1 = New Galtarix.Locator.ctlTable
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSubFields = New System.Windows.Forms.Label
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabLocator = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.CtlGeneral1Panel = New System.Windows.Forms.Panel
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.gbxGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxGeneral.SuspendLayout()
        CType(Me.chkStopTrainingAfterMaxNumOfDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaximumNumberOfDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCacheStepSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCacheSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseModelFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseUnassistedTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.tabLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocator.SuspendLayout()
        Me.CtlGeneral1Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlGeneral1Panel)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlGeneral1
        '
        Me.CtlGeneral1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlGeneral1, "CtlGeneral1")
        Me.CtlGeneral1.Name = "CtlGeneral1"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.CtlDatabase1)
        resources.ApplyResources(Me.UltraTabPageControl7, "UltraTabPageControl7")
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        '
        'CtlDatabase1
        '
        Me.CtlDatabase1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlDatabase1, "CtlDatabase1")
        Me.CtlDatabase1.Name = "CtlDatabase1"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.gbxGeneral)
        resources.ApplyResources(Me.UltraTabPageControl6, "UltraTabPageControl6")
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        '
        'gbxGeneral
        '
        resources.ApplyResources(Me.gbxGeneral, "gbxGeneral")
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.gbxGeneral.Appearance = Appearance1
        Me.gbxGeneral.Controls.Add(Me.chkStopTrainingAfterMaxNumOfDocs)
        Me.gbxGeneral.Controls.Add(Me.nudMaximumNumberOfDocs)
        Me.gbxGeneral.Controls.Add(Me.lblCacheStepSize)
        Me.gbxGeneral.Controls.Add(Me.lblCacheSize)
        Me.gbxGeneral.Controls.Add(Me.nudCacheStepSize)
        Me.gbxGeneral.Controls.Add(Me.nudCacheSize)
        Me.gbxGeneral.Controls.Add(Me.chkUseModelFile)
        Me.gbxGeneral.Controls.Add(Me.chkUseUnassistedTraining)
        Me.gbxGeneral.Name = "gbxGeneral"
        Me.gbxGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkStopTrainingAfterMaxNumOfDocs
        '
        Me.chkStopTrainingAfterMaxNumOfDocs.BackColor = System.Drawing.Color.Transparent
        Me.chkStopTrainingAfterMaxNumOfDocs.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkStopTrainingAfterMaxNumOfDocs, "chkStopTrainingAfterMaxNumOfDocs")
        Me.chkStopTrainingAfterMaxNumOfDocs.Name = "chkStopTrainingAfterMaxNumOfDocs"
        '
        'nudMaximumNumberOfDocs
        '
        Me.nudMaximumNumberOfDocs.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        resources.ApplyResources(Me.nudMaximumNumberOfDocs, "nudMaximumNumberOfDocs")
        Me.nudMaximumNumberOfDocs.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudMaximumNumberOfDocs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaximumNumberOfDocs.Name = "nudMaximumNumberOfDocs"
        Me.nudMaximumNumberOfDocs.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'lblCacheStepSize
        '
        Me.lblCacheStepSize.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCacheStepSize, "lblCacheStepSize")
        Me.lblCacheStepSize.Name = "lblCacheStepSize"
        '
        'lblCacheSize
        '
        Me.lblCacheSize.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCacheSize, "lblCacheSize")
        Me.lblCacheSize.Name = "lblCacheSize"
        '
        'nudCacheStepSize
        '
        resources.ApplyResources(Me.nudCacheStepSize, "nudCacheStepSize")
        Me.nudCacheStepSize.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCacheStepSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCacheStepSize.Name = "nudCacheStepSize"
        Me.nudCacheStepSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'nudCacheSize
        '
        resources.ApplyResources(Me.nudCacheSize, "nudCacheSize")
        Me.nudCacheSize.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCacheSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCacheSize.Name = "nudCacheSize"
        Me.nudCacheSize.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'chkUseModelFile
        '
        Me.chkUseModelFile.BackColor = System.Drawing.Color.Transparent
        Me.chkUseModelFile.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseModelFile, "chkUseModelFile")
        Me.chkUseModelFile.Name = "chkUseModelFile"
        '
        'chkUseUnassistedTraining
        '
        Me.chkUseUnassistedTraining.BackColor = System.Drawing.Color.Transparent
        Me.chkUseUnassistedTraining.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseUnassistedTraining, "chkUseUnassistedTraining")
        Me.chkUseUnassistedTraining.Name = "chkUseUnassistedTraining"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.CtlDisambiguate1)
        resources.ApplyResources(Me.UltraTabPageControl8, "UltraTabPageControl8")
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        '
        'CtlDisambiguate1
        '
        Me.CtlDisambiguate1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlDisambiguate1, "CtlDisambiguate1")
        Me.CtlDisambiguate1.Name = "CtlDisambiguate1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlTable1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlTable1
        '
        resources.ApplyResources(Me.CtlTable1, "CtlTable1")
        Me.CtlTable1.Name = "CtlTable1"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnMoveDown)
        Me.UltraTabPageControl1.Controls.Add(Me.btnMoveUp)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSubFields)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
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
        'UltraTabSharedControlsPage2
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage2, "UltraTabSharedControlsPage2")
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        '
        'UltraTabPageControl4
        '
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'UltraTabPageControl5
        '
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'tabLocator
        '
        resources.ApplyResources(Me.tabLocator, "tabLocator")
        Me.tabLocator.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl6)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl7)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl8)
        Me.tabLocator.Name = "tabLocator"
        Me.tabLocator.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocator.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab3.Key = "TAB_SETTINGS"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "TAB_DATABASE"
        UltraTab4.TabPage = Me.UltraTabPageControl7
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        UltraTab1.Key = "TAB_OL"
        UltraTab1.TabPage = Me.UltraTabPageControl6
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab5.Key = "TAB_DISAMBIGUATION"
        UltraTab5.TabPage = Me.UltraTabPageControl8
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        UltraTab2.Key = "TAB_TEST"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabLocator.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab1, UltraTab5, UltraTab2})
        Me.tabLocator.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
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
        'CtlGeneral1Panel
        '
        Me.CtlGeneral1Panel.Controls.Add(Me.CtlGeneral1)
        resources.ApplyResources(Me.CtlGeneral1Panel, "CtlGeneral1Panel")
        Me.CtlGeneral1Panel.Name = "CtlGeneral1Panel"
        '
        'dlgLineItemMatchingLoc
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TestButtons1)
        Me.Controls.Add(Me.tabLocator)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLineItemMatchingLoc"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        CType(Me.gbxGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxGeneral.ResumeLayout(False)
        CType(Me.chkStopTrainingAfterMaxNumOfDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaximumNumberOfDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCacheStepSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCacheSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseModelFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseUnassistedTraining, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.tabLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocator.ResumeLayout(False)
        Me.CtlGeneral1Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabLocator As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblSubFields As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
    Friend WithEvents CtlTable1 As Galtarix.Locator.ctlTable
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbxGeneral As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkUseModelFile As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseUnassistedTraining As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents nudCacheStepSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudCacheSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCacheStepSize As System.Windows.Forms.Label
    Friend WithEvents lblCacheSize As System.Windows.Forms.Label
    Friend WithEvents nudMaximumNumberOfDocs As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkStopTrainingAfterMaxNumOfDocs As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlDatabase1 As Galtarix.Locator.LineItemMatching.ctlDatabase
    Friend WithEvents CtlGeneral1 As Galtarix.Locator.LineItemMatching.ctlGeneral
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlDisambiguate1 As Galtarix.Locator.LineItemMatching.ctlDisambiguate
    Friend WithEvents CtlGeneral1Panel As System.Windows.Forms.Panel
End Class
