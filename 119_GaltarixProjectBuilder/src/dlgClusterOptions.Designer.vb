<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgClusterOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgClusterOptions))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFirstPagesOnly = New System.Windows.Forms.CheckBox()
        Me.btnSelTestFolder = New Infragistics.Win.Misc.UltraButton()
        Me.txtTestFolder = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optOtherDirectory = New System.Windows.Forms.RadioButton()
        Me.optTestFolder = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkEnableSkewTolerance = New System.Windows.Forms.CheckBox()
        Me.txtClusterThreshold = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbClusterThreshold = New Galtarix.Shared.TrackBar()
        Me.GroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.udMinClusterSize = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStart = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtTestFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtClusterThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.udMinClusterSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFirstPagesOnly)
        Me.GroupBox1.Controls.Add(Me.btnSelTestFolder)
        Me.GroupBox1.Controls.Add(Me.txtTestFolder)
        Me.GroupBox1.Controls.Add(Me.optOtherDirectory)
        Me.GroupBox1.Controls.Add(Me.optTestFolder)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'chkFirstPagesOnly
        '
        resources.ApplyResources(Me.chkFirstPagesOnly, "chkFirstPagesOnly")
        Me.chkFirstPagesOnly.Name = "chkFirstPagesOnly"
        '
        'btnSelTestFolder
        '
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnSelTestFolder.Appearance = Appearance1
        resources.ApplyResources(Me.btnSelTestFolder, "btnSelTestFolder")
        Me.btnSelTestFolder.Name = "btnSelTestFolder"
        '
        'txtTestFolder
        '
        resources.ApplyResources(Me.txtTestFolder, "txtTestFolder")
        Me.txtTestFolder.Name = "txtTestFolder"
        '
        'optOtherDirectory
        '
        resources.ApplyResources(Me.optOtherDirectory, "optOtherDirectory")
        Me.optOtherDirectory.Name = "optOtherDirectory"
        '
        'optTestFolder
        '
        resources.ApplyResources(Me.optTestFolder, "optTestFolder")
        Me.optTestFolder.Name = "optTestFolder"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkEnableSkewTolerance)
        Me.GroupBox2.Controls.Add(Me.txtClusterThreshold)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.tbClusterThreshold)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'chkEnableSkewTolerance
        '
        Me.chkEnableSkewTolerance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkEnableSkewTolerance, "chkEnableSkewTolerance")
        Me.chkEnableSkewTolerance.Name = "chkEnableSkewTolerance"
        Me.chkEnableSkewTolerance.UseVisualStyleBackColor = False
        '
        'txtClusterThreshold
        '
        resources.ApplyResources(Me.txtClusterThreshold, "txtClusterThreshold")
        Me.txtClusterThreshold.Name = "txtClusterThreshold"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbClusterThreshold
        '
        Me.tbClusterThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbClusterThreshold, "tbClusterThreshold")
        Me.tbClusterThreshold.Maximum = 100
        Me.tbClusterThreshold.Name = "tbClusterThreshold"
        Me.tbClusterThreshold.TickFrequency = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.udMinClusterSize)
        Me.GroupBox3.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'udMinClusterSize
        '
        resources.ApplyResources(Me.udMinClusterSize, "udMinClusterSize")
        Me.udMinClusterSize.Name = "udMinClusterSize"
        Me.udMinClusterSize.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'btnHelp
        '
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnHelp.Appearance = Appearance2
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgClusterOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgClusterOptions"
        Me.ShowInTaskbar = False
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtTestFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtClusterThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.udMinClusterSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optTestFolder As System.Windows.Forms.RadioButton
    Friend WithEvents optOtherDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents txtTestFolder As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSelTestFolder As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFirstPagesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents tbClusterThreshold As Galtarix.Shared.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClusterThreshold As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnStart As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkEnableSkewTolerance As System.Windows.Forms.CheckBox
    Friend WithEvents udMinClusterSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
End Class
