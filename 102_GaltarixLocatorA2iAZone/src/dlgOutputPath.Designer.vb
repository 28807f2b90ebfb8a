Imports Infragistics.Win.Misc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOutputPath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgOutputPath))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.tbOutputPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbOutputPath = New System.Windows.Forms.Label()
        Me.treeOutputs = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.errorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.warningProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.tbOutputPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.treeOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.warningProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.warningProvider.SetError(Me.btnHelp, resources.GetString("btnHelp.Error"))
        Me.errorProvider.SetError(Me.btnHelp, resources.GetString("btnHelp.Error1"))
        Me.warningProvider.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconPadding(Me.btnHelp, CType(resources.GetObject("btnHelp.IconPadding"), Integer))
        Me.warningProvider.SetIconPadding(Me.btnHelp, CType(resources.GetObject("btnHelp.IconPadding1"), Integer))
        Me.btnHelp.Name = "btnHelp"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.warningProvider.SetError(Me.btnOK, resources.GetString("btnOK.Error"))
        Me.errorProvider.SetError(Me.btnOK, resources.GetString("btnOK.Error1"))
        Me.warningProvider.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconPadding(Me.btnOK, CType(resources.GetObject("btnOK.IconPadding"), Integer))
        Me.warningProvider.SetIconPadding(Me.btnOK, CType(resources.GetObject("btnOK.IconPadding1"), Integer))
        Me.btnOK.Name = "btnOK"
        Me.btnOK.ShowOutline = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.warningProvider.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.errorProvider.SetError(Me.btnCancel, resources.GetString("btnCancel.Error1"))
        Me.warningProvider.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.warningProvider.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding1"), Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ShowOutline = False
        '
        'tbOutputPath
        '
        resources.ApplyResources(Me.tbOutputPath, "tbOutputPath")
        Me.warningProvider.SetError(Me.tbOutputPath, resources.GetString("tbOutputPath.Error"))
        Me.errorProvider.SetError(Me.tbOutputPath, resources.GetString("tbOutputPath.Error1"))
        Me.errorProvider.SetIconAlignment(Me.tbOutputPath, CType(resources.GetObject("tbOutputPath.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.warningProvider.SetIconAlignment(Me.tbOutputPath, CType(resources.GetObject("tbOutputPath.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.warningProvider.SetIconPadding(Me.tbOutputPath, CType(resources.GetObject("tbOutputPath.IconPadding"), Integer))
        Me.errorProvider.SetIconPadding(Me.tbOutputPath, CType(resources.GetObject("tbOutputPath.IconPadding1"), Integer))
        Me.tbOutputPath.Name = "tbOutputPath"
        '
        'lbOutputPath
        '
        resources.ApplyResources(Me.lbOutputPath, "lbOutputPath")
        Me.lbOutputPath.BackColor = System.Drawing.Color.Transparent
        Me.errorProvider.SetError(Me.lbOutputPath, resources.GetString("lbOutputPath.Error"))
        Me.warningProvider.SetError(Me.lbOutputPath, resources.GetString("lbOutputPath.Error1"))
        Me.warningProvider.SetIconAlignment(Me.lbOutputPath, CType(resources.GetObject("lbOutputPath.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconAlignment(Me.lbOutputPath, CType(resources.GetObject("lbOutputPath.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.warningProvider.SetIconPadding(Me.lbOutputPath, CType(resources.GetObject("lbOutputPath.IconPadding"), Integer))
        Me.errorProvider.SetIconPadding(Me.lbOutputPath, CType(resources.GetObject("lbOutputPath.IconPadding1"), Integer))
        Me.lbOutputPath.Name = "lbOutputPath"
        '
        'treeOutputs
        '
        resources.ApplyResources(Me.treeOutputs, "treeOutputs")
        Me.treeOutputs.DrawsFocusRect = Infragistics.Win.DefaultableBoolean.[True]
        Me.warningProvider.SetError(Me.treeOutputs, resources.GetString("treeOutputs.Error"))
        Me.errorProvider.SetError(Me.treeOutputs, resources.GetString("treeOutputs.Error1"))
        Me.treeOutputs.HideSelection = False
        Me.errorProvider.SetIconAlignment(Me.treeOutputs, CType(resources.GetObject("treeOutputs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.warningProvider.SetIconAlignment(Me.treeOutputs, CType(resources.GetObject("treeOutputs.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.errorProvider.SetIconPadding(Me.treeOutputs, CType(resources.GetObject("treeOutputs.IconPadding"), Integer))
        Me.warningProvider.SetIconPadding(Me.treeOutputs, CType(resources.GetObject("treeOutputs.IconPadding1"), Integer))
        Me.treeOutputs.Name = "treeOutputs"
        Me.treeOutputs.PathSeparator = "."
        Me.treeOutputs.ScrollBounds = Infragistics.Win.UltraWinTree.ScrollBounds.ScrollToLastItem
        '
        'errorProvider
        '
        Me.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errorProvider.ContainerControl = Me
        resources.ApplyResources(Me.errorProvider, "errorProvider")
        '
        'warningProvider
        '
        Me.warningProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.warningProvider.ContainerControl = Me
        resources.ApplyResources(Me.warningProvider, "warningProvider")
        '
        'dlgOutputPath
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tbOutputPath)
        Me.Controls.Add(Me.lbOutputPath)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.treeOutputs)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOutputPath"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.tbOutputPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.treeOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.warningProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tbOutputPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents treeOutputs As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents lbOutputPath As System.Windows.Forms.Label
    Friend WithEvents errorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents warningProvider As System.Windows.Forms.ErrorProvider
End Class
