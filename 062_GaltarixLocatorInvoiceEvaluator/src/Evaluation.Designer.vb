<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Evaluation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Evaluation))
        Me.picOutputConfidenceBackground = New System.Windows.Forms.PictureBox()
        Me.picOutputConfidence = New System.Windows.Forms.PictureBox()
        Me.PanelEvaluation = New System.Windows.Forms.Panel()
        Me.lblStep = New System.Windows.Forms.Label()
        Me.chkUseOutConf = New System.Windows.Forms.CheckBox()
        Me.nudOutConf = New System.Windows.Forms.NumericUpDown()
        Me.chkUseEval = New System.Windows.Forms.CheckBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.picOutputConfidenceBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOutputConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEvaluation.SuspendLayout()
        CType(Me.nudOutConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picOutputConfidenceBackground
        '
        resources.ApplyResources(Me.picOutputConfidenceBackground, "picOutputConfidenceBackground")
        Me.picOutputConfidenceBackground.BackColor = System.Drawing.Color.SteelBlue
        Me.picOutputConfidenceBackground.Name = "picOutputConfidenceBackground"
        Me.picOutputConfidenceBackground.TabStop = False
        '
        'picOutputConfidence
        '
        resources.ApplyResources(Me.picOutputConfidence, "picOutputConfidence")
        Me.picOutputConfidence.BackColor = System.Drawing.Color.DarkOrange
        Me.picOutputConfidence.Name = "picOutputConfidence"
        Me.picOutputConfidence.TabStop = False
        '
        'PanelEvaluation
        '
        Me.PanelEvaluation.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PanelEvaluation.Controls.Add(Me.lblStep)
        Me.PanelEvaluation.Controls.Add(Me.chkUseOutConf)
        Me.PanelEvaluation.Controls.Add(Me.nudOutConf)
        Me.PanelEvaluation.Controls.Add(Me.picOutputConfidence)
        Me.PanelEvaluation.Controls.Add(Me.picOutputConfidenceBackground)
        Me.PanelEvaluation.Controls.Add(Me.chkUseEval)
        resources.ApplyResources(Me.PanelEvaluation, "PanelEvaluation")
        Me.PanelEvaluation.Name = "PanelEvaluation"
        '
        'lblStep
        '
        resources.ApplyResources(Me.lblStep, "lblStep")
        Me.lblStep.Name = "lblStep"
        '
        'chkUseOutConf
        '
        resources.ApplyResources(Me.chkUseOutConf, "chkUseOutConf")
        Me.chkUseOutConf.Name = "chkUseOutConf"
        Me.chkUseOutConf.UseVisualStyleBackColor = True
        '
        'nudOutConf
        '
        resources.ApplyResources(Me.nudOutConf, "nudOutConf")
        Me.nudOutConf.Name = "nudOutConf"
        Me.nudOutConf.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'chkUseEval
        '
        resources.ApplyResources(Me.chkUseEval, "chkUseEval")
        Me.chkUseEval.Checked = True
        Me.chkUseEval.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseEval.Name = "chkUseEval"
        Me.chkUseEval.UseVisualStyleBackColor = True
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'Evaluation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEvaluation)
        Me.Name = "Evaluation"
        CType(Me.picOutputConfidenceBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOutputConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEvaluation.ResumeLayout(False)
        Me.PanelEvaluation.PerformLayout()
        CType(Me.nudOutConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picOutputConfidenceBackground As System.Windows.Forms.PictureBox
    Friend WithEvents picOutputConfidence As System.Windows.Forms.PictureBox
    Friend WithEvents PanelEvaluation As System.Windows.Forms.Panel
    Friend WithEvents nudOutConf As System.Windows.Forms.NumericUpDown
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents chkUseEval As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseOutConf As System.Windows.Forms.CheckBox
    Friend WithEvents lblStep As System.Windows.Forms.Label

End Class
