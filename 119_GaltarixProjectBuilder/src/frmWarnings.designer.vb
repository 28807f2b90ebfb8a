<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWarnings
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents picWarning As System.Windows.Forms.PictureBox
    Friend WithEvents TreeUpgrade As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picCurrentNewsgroup As System.Windows.Forms.PictureBox
    Friend WithEvents lblCurrentNewsgroup As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TreeMisc As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents picMessage As System.Windows.Forms.PictureBox
    Friend WithEvents picHint As System.Windows.Forms.PictureBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWarnings))
        Dim UltraTreeNode1 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode2 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode3 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode4 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode5 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode6 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode7 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode8 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode9 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode10 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode11 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraTreeNode12 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.TreeUpgrade = New Infragistics.Win.UltraWinTree.UltraTree
        Me.picWarning = New System.Windows.Forms.PictureBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.picCurrentNewsgroup = New System.Windows.Forms.PictureBox
        Me.lblCurrentNewsgroup = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TreeMisc = New Infragistics.Win.UltraWinTree.UltraTree
        Me.picMessage = New System.Windows.Forms.PictureBox
        Me.picHint = New System.Windows.Forms.PictureBox
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        CType(Me.TreeUpgrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.picCurrentNewsgroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeMisc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TreeUpgrade
        '
        resources.ApplyResources(Me.TreeUpgrade, "TreeUpgrade")
        Me.TreeUpgrade.FullRowSelect = True
        Me.TreeUpgrade.Name = "TreeUpgrade"
        Me.TreeUpgrade.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.None
        resources.ApplyResources(UltraTreeNode2, "UltraTreeNode2")
        UltraTreeNode1.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode2})
        resources.ApplyResources(UltraTreeNode1, "UltraTreeNode1")
        resources.ApplyResources(UltraTreeNode4, "UltraTreeNode4")
        UltraTreeNode3.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode4})
        resources.ApplyResources(UltraTreeNode3, "UltraTreeNode3")
        resources.ApplyResources(UltraTreeNode6, "UltraTreeNode6")
        UltraTreeNode5.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode6})
        resources.ApplyResources(UltraTreeNode5, "UltraTreeNode5")
        Me.TreeUpgrade.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode1, UltraTreeNode3, UltraTreeNode5})
        '
        'picWarning
        '
        resources.ApplyResources(Me.picWarning, "picWarning")
        Me.picWarning.Name = "picWarning"
        Me.picWarning.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlTop.Controls.Add(Me.picCurrentNewsgroup)
        Me.pnlTop.Controls.Add(Me.lblCurrentNewsgroup)
        resources.ApplyResources(Me.pnlTop, "pnlTop")
        Me.pnlTop.Name = "pnlTop"
        '
        'picCurrentNewsgroup
        '
        resources.ApplyResources(Me.picCurrentNewsgroup, "picCurrentNewsgroup")
        Me.picCurrentNewsgroup.Name = "picCurrentNewsgroup"
        Me.picCurrentNewsgroup.TabStop = False
        '
        'lblCurrentNewsgroup
        '
        resources.ApplyResources(Me.lblCurrentNewsgroup, "lblCurrentNewsgroup")
        Me.lblCurrentNewsgroup.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblCurrentNewsgroup.Name = "lblCurrentNewsgroup"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Name = "Panel1"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label1.Name = "Label1"
        '
        'TreeMisc
        '
        resources.ApplyResources(Me.TreeMisc, "TreeMisc")
        Me.TreeMisc.FullRowSelect = True
        Me.TreeMisc.Name = "TreeMisc"
        Me.TreeMisc.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.None
        resources.ApplyResources(UltraTreeNode8, "UltraTreeNode8")
        UltraTreeNode7.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode8})
        resources.ApplyResources(UltraTreeNode7, "UltraTreeNode7")
        resources.ApplyResources(UltraTreeNode10, "UltraTreeNode10")
        UltraTreeNode9.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode10})
        resources.ApplyResources(UltraTreeNode9, "UltraTreeNode9")
        resources.ApplyResources(UltraTreeNode12, "UltraTreeNode12")
        UltraTreeNode11.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode12})
        resources.ApplyResources(UltraTreeNode11, "UltraTreeNode11")
        Me.TreeMisc.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode7, UltraTreeNode9, UltraTreeNode11})
        '
        'picMessage
        '
        resources.ApplyResources(Me.picMessage, "picMessage")
        Me.picMessage.Name = "picMessage"
        Me.picMessage.TabStop = False
        '
        'picHint
        '
        resources.ApplyResources(Me.picHint, "picHint")
        Me.picHint.Name = "picHint"
        Me.picHint.TabStop = False
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        '
        'frmWarnings
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.picHint)
        Me.Controls.Add(Me.picMessage)
        Me.Controls.Add(Me.TreeMisc)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.picWarning)
        Me.Controls.Add(Me.TreeUpgrade)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWarnings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.TreeUpgrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.picCurrentNewsgroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeMisc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
