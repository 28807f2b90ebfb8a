Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResourceSelector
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResourceSelector))
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ResourceTypeSelector = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.BrowseButtonImportTextFile = New Infragistics.Win.Misc.UltraButton()
        Me.importFileTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlContainer = New System.Windows.Forms.Panel()
        CType(Me.ResourceTypeSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.importFileTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResourceTypeSelector
        '
        resources.ApplyResources(Me.ResourceTypeSelector, "ResourceTypeSelector")
        Me.ResourceTypeSelector.BackColor = System.Drawing.Color.Transparent
        Me.ResourceTypeSelector.BackColorInternal = System.Drawing.Color.Transparent
        Me.ResourceTypeSelector.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ResourceTypeSelector.CheckedIndex = 0
        ValueListItem3.DataValue = "Computer"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.DataValue = "Web"
        resources.ApplyResources(ValueListItem4, "ValueListItem4")
        ValueListItem4.ForceApplyResources = ""
        Me.ResourceTypeSelector.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.ResourceTypeSelector.ItemSpacingHorizontal = 10
        Me.ResourceTypeSelector.ItemSpacingVertical = 10
        Me.ResourceTypeSelector.Name = "ResourceTypeSelector"
        '
        'BrowseButtonImportTextFile
        '
        resources.ApplyResources(Me.BrowseButtonImportTextFile, "BrowseButtonImportTextFile")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.BrowseButtonImportTextFile.Appearance = Appearance3
        Me.BrowseButtonImportTextFile.Name = "BrowseButtonImportTextFile"
        '
        'importFileTextBox
        '
        resources.ApplyResources(Me.importFileTextBox, "importFileTextBox")
        Me.importFileTextBox.Name = "importFileTextBox"
        Me.importFileTextBox.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.BrowseButtonImportTextFile)
        Me.pnlContainer.Controls.Add(Me.importFileTextBox)
        Me.pnlContainer.Controls.Add(Me.Label1)
        Me.pnlContainer.Controls.Add(Me.ResourceTypeSelector)
        resources.ApplyResources(Me.pnlContainer, "pnlContainer")
        Me.pnlContainer.Name = "pnlContainer"
        '
        'ResourceSelector
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlContainer)
        Me.Name = "ResourceSelector"
        CType(Me.ResourceTypeSelector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.importFileTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlContainer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BrowseButtonImportTextFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents importFileTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ResourceTypeSelector As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel

End Class
