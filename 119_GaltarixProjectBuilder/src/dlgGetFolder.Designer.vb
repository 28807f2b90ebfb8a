<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgGetFolder
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboFolder As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optFileExt As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgGetFolder))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton
        Me.cboFolder = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.optFileExt = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkTextFiles = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPdfFiles = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkImageFiles = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkReadRecursiveAsFolders = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkReadRecursive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.cboFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFileExt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox.SuspendLayout()
        CType(Me.chkTextFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPdfFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImageFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.chkReadRecursiveAsFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadRecursive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Appearance1.Image = My.Resources.Resources.Folder_Testfolder_Open_16_256
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnBrowse.Appearance = Appearance1
        Me.btnBrowse.Name = "btnBrowse"
        '
        'cboFolder
        '
        resources.ApplyResources(Me.cboFolder, "cboFolder")
        Me.cboFolder.DropDownListWidth = -1
        Me.cboFolder.MaxLength = 0
        Me.cboFolder.Name = "cboFolder"
        Me.cboFolder.ShowOverflowIndicator = True
        '
        'optFileExt
        '
        Me.optFileExt.BackColor = System.Drawing.Color.Transparent
        Me.optFileExt.BackColorInternal = System.Drawing.Color.Transparent
        Me.optFileExt.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optFileExt.ItemOrigin = New System.Drawing.Point(8, 0)
        ValueListItem2.DataValue = "ValueListItem0"
        ValueListItem1.DataValue = ValueListItem2
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem3.DataValue = ValueListItem4
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem6.DataValue = "ValueListItem2"
        ValueListItem5.DataValue = ValueListItem6
        resources.ApplyResources(ValueListItem5, "ValueListItem5")
        ValueListItem5.ForceApplyResources = ""
        ValueListItem8.DataValue = "ValueListItem3"
        ValueListItem7.DataValue = ValueListItem8
        resources.ApplyResources(ValueListItem7, "ValueListItem7")
        ValueListItem7.ForceApplyResources = ""
        ValueListItem9.DataValue = "ValueListItem4"
        resources.ApplyResources(ValueListItem9, "ValueListItem9")
        ValueListItem9.ForceApplyResources = ""
        ValueListItem10.DataValue = "ValueListItem5"
        resources.ApplyResources(ValueListItem10, "ValueListItem10")
        ValueListItem10.ForceApplyResources = ""
        ValueListItem11.DataValue = "ValueListItem6"
        resources.ApplyResources(ValueListItem11, "ValueListItem11")
        ValueListItem11.ForceApplyResources = ""
        Me.optFileExt.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem3, ValueListItem5, ValueListItem7, ValueListItem9, ValueListItem10, ValueListItem11})
        Me.optFileExt.ItemSpacingHorizontal = 4
        Me.optFileExt.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optFileExt, "optFileExt")
        Me.optFileExt.Name = "optFileExt"
        Me.optFileExt.TextIndentation = 6
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'GroupBox
        '
        resources.ApplyResources(Me.GroupBox, "GroupBox")
        Me.GroupBox.ContentPadding.Left = 4
        Me.GroupBox.Controls.Add(Me.chkTextFiles)
        Me.GroupBox.Controls.Add(Me.chkPdfFiles)
        Me.GroupBox.Controls.Add(Me.chkImageFiles)
        Me.GroupBox.Controls.Add(Me.optFileExt)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkTextFiles
        '
        resources.ApplyResources(Me.chkTextFiles, "chkTextFiles")
        Me.chkTextFiles.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFiles.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTextFiles.Name = "chkTextFiles"
        '
        'chkPdfFiles
        '
        resources.ApplyResources(Me.chkPdfFiles, "chkPdfFiles")
        Me.chkPdfFiles.BackColor = System.Drawing.Color.Transparent
        Me.chkPdfFiles.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPdfFiles.Name = "chkPdfFiles"
        '
        'chkImageFiles
        '
        resources.ApplyResources(Me.chkImageFiles, "chkImageFiles")
        Me.chkImageFiles.BackColor = System.Drawing.Color.Transparent
        Me.chkImageFiles.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkImageFiles.Name = "chkImageFiles"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.ContentPadding.Left = 4
        Me.UltraGroupBox1.Controls.Add(Me.chkReadRecursiveAsFolders)
        Me.UltraGroupBox1.Controls.Add(Me.chkReadRecursive)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkReadRecursiveAsFolders
        '
        Me.chkReadRecursiveAsFolders.BackColor = System.Drawing.Color.Transparent
        Me.chkReadRecursiveAsFolders.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkReadRecursiveAsFolders, "chkReadRecursiveAsFolders")
        Me.chkReadRecursiveAsFolders.Name = "chkReadRecursiveAsFolders"
        '
        'chkReadRecursive
        '
        Me.chkReadRecursive.BackColor = System.Drawing.Color.Transparent
        Me.chkReadRecursive.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkReadRecursive, "chkReadRecursive")
        Me.chkReadRecursive.Name = "chkReadRecursive"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'dlgGetFolder
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.cboFolder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgGetFolder"
        Me.ShowInTaskbar = False
        CType(Me.cboFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFileExt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox.ResumeLayout(False)
        CType(Me.chkTextFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPdfFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImageFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.chkReadRecursiveAsFolders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadRecursive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkReadRecursive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkReadRecursiveAsFolders As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents chkPdfFiles As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkImageFiles As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTextFiles As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
