<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDictionarySettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAutoUpdate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtDelChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalDel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFieldDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkConvToLCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkHaveReplaceText As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MpsWordList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents MpsWordList_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDictionarySettings))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDelChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAdditionalDel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFieldDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkConvToLCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAutoUpdate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkHaveReplaceText = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.MpsWordList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.MpsWordList_Panel = New System.Windows.Forms.Panel()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.ResourceSelector1 = New ResourceSelector()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkHaveReplaceText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MpsWordList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MpsWordList_Panel.SuspendLayout()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDelChars
        '
        resources.ApplyResources(Me.txtDelChars, "txtDelChars")
        Me.txtDelChars.Name = "txtDelChars"
        Me.ToolTip1.SetToolTip(Me.txtDelChars, resources.GetString("txtDelChars.ToolTip"))
        '
        'txtAdditionalDel
        '
        resources.ApplyResources(Me.txtAdditionalDel, "txtAdditionalDel")
        Me.txtAdditionalDel.Name = "txtAdditionalDel"
        Me.ToolTip1.SetToolTip(Me.txtAdditionalDel, resources.GetString("txtAdditionalDel.ToolTip"))
        '
        'txtFieldDelimiter
        '
        resources.ApplyResources(Me.txtFieldDelimiter, "txtFieldDelimiter")
        Me.txtFieldDelimiter.Name = "txtFieldDelimiter"
        Me.ToolTip1.SetToolTip(Me.txtFieldDelimiter, resources.GetString("txtFieldDelimiter.ToolTip"))
        '
        'chkConvToLCase
        '
        Me.chkConvToLCase.BackColor = System.Drawing.Color.Transparent
        Me.chkConvToLCase.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkConvToLCase, "chkConvToLCase")
        Me.chkConvToLCase.Name = "chkConvToLCase"
        Me.ToolTip1.SetToolTip(Me.chkConvToLCase, resources.GetString("chkConvToLCase.ToolTip"))
        '
        'chkAutoUpdate
        '
        resources.ApplyResources(Me.chkAutoUpdate, "chkAutoUpdate")
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.ToolTip1.SetToolTip(Me.chkAutoUpdate, resources.GetString("chkAutoUpdate.ToolTip"))
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDelChars)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtAdditionalDel)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkConvToLCase)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkHaveReplaceText)
        Me.GroupBox2.Controls.Add(Me.txtFieldDelimiter)
        Me.GroupBox2.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkHaveReplaceText
        '
        Me.chkHaveReplaceText.BackColor = System.Drawing.Color.Transparent
        Me.chkHaveReplaceText.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkHaveReplaceText, "chkHaveReplaceText")
        Me.chkHaveReplaceText.Name = "chkHaveReplaceText"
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
        Me.btnOK.Name = "btnOK"
        '
        'MpsWordList
        '
        resources.ApplyResources(Me.MpsWordList, "MpsWordList")
        Me.MpsWordList.Name = "MpsWordList"
        Me.MpsWordList.OcxState = CType(resources.GetObject("MpsWordList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'MpsWordList_Panel
        '
        Me.MpsWordList_Panel.Controls.Add(Me.MpsWordList)
        resources.ApplyResources(Me.MpsWordList_Panel, "MpsWordList_Panel")
        Me.MpsWordList_Panel.Name = "MpsWordList_Panel"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'ResourceSelector1
        '
        resources.ApplyResources(Me.ResourceSelector1, "ResourceSelector1")
        Me.ResourceSelector1.Name = "ResourceSelector1"
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        resources.ApplyResources(Me.ep1, "ep1")
        '
        'dlgDictionarySettings
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.ResourceSelector1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkAutoUpdate)
        Me.Controls.Add(Me.MpsWordList_Panel)
        Me.Controls.Add(Me.btnHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDictionarySettings"
        Me.ShowInTaskbar = False
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConvToLCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.chkHaveReplaceText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MpsWordList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MpsWordList_Panel.ResumeLayout(False)
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ResourceSelector1 As ResourceSelector
End Class
