<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMasterItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblCT As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLines As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkManyComments As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblHint As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlMasterItem))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblCT = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.LineViewer_Panel = New System.Windows.Forms.Panel()
        Me.LineViewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.txtLines = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkManyComments = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblHint = New Infragistics.Win.Misc.UltraLabel()
        Me.grpLineSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpLines = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.lblMMHor = New System.Windows.Forms.Label()
        Me.nudMaxHorOff = New System.Windows.Forms.NumericUpDown()
        Me.lblPerc = New System.Windows.Forms.Label()
        Me.nudMinRegConf = New System.Windows.Forms.NumericUpDown()
        Me.lblMaxHor = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ugbAuto = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblMMVer = New System.Windows.Forms.Label()
        Me.nudMaxVerOff = New System.Windows.Forms.NumericUpDown()
        Me.lblMaxVer = New System.Windows.Forms.Label()
        Me.chkAutomatic = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAnchor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ugbAnchor = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblLoc = New System.Windows.Forms.Label()
        Me.cmbAnchorLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.LineViewer_Panel.SuspendLayout()
        CType(Me.LineViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManyComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLineSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLineSettings.SuspendLayout()
        CType(Me.grpLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLines.SuspendLayout()
        CType(Me.nudMaxHorOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinRegConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ugbAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugbAuto.SuspendLayout()
        CType(Me.nudMaxVerOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutomatic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnchor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugbAnchor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugbAnchor.SuspendLayout()
        CType(Me.cmbAnchorLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCT
        '
        Me.lblCT.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCT, "lblCT")
        Me.lblCT.Name = "lblCT"
        '
        'lblWidth
        '
        Me.lblWidth.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblWidth, "lblWidth")
        Me.lblWidth.Name = "lblWidth"
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTop, "lblTop")
        Me.lblTop.Name = "lblTop"
        '
        'lblHeight
        '
        Me.lblHeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.Name = "lblLeft"
        '
        'LineViewer_Panel
        '
        Me.LineViewer_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineViewer_Panel.Controls.Add(Me.LineViewer)
        resources.ApplyResources(Me.LineViewer_Panel, "LineViewer_Panel")
        Me.LineViewer_Panel.Name = "LineViewer_Panel"
        '
        'LineViewer
        '
        resources.ApplyResources(Me.LineViewer, "LineViewer")
        Me.LineViewer.Name = "LineViewer"
        Me.LineViewer.OcxState = CType(resources.GetObject("LineViewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'txtLines
        '
        resources.ApplyResources(Me.txtLines, "txtLines")
        Me.txtLines.Name = "txtLines"
        Me.txtLines.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkManyComments
        '
        Me.chkManyComments.BackColor = System.Drawing.Color.Transparent
        Me.chkManyComments.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkManyComments.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        resources.ApplyResources(Me.chkManyComments, "chkManyComments")
        Me.chkManyComments.Name = "chkManyComments"
        '
        'lblHint
        '
        resources.ApplyResources(Me.lblHint, "lblHint")
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.lblHint.Appearance = Appearance3
        Me.lblHint.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHint.Name = "lblHint"
        '
        'grpLineSettings
        '
        resources.ApplyResources(Me.grpLineSettings, "grpLineSettings")
        Me.grpLineSettings.Controls.Add(Me.lblHint)
        Me.grpLineSettings.Controls.Add(Me.txtLines)
        Me.grpLineSettings.Controls.Add(Me.Label2)
        Me.grpLineSettings.Controls.Add(Me.lblCT)
        Me.grpLineSettings.Controls.Add(Me.lblWidth)
        Me.grpLineSettings.Controls.Add(Me.lblTop)
        Me.grpLineSettings.Controls.Add(Me.lblHeight)
        Me.grpLineSettings.Controls.Add(Me.lblLeft)
        Me.grpLineSettings.Controls.Add(Me.chkManyComments)
        Me.grpLineSettings.Name = "grpLineSettings"
        Me.grpLineSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'grpLines
        '
        resources.ApplyResources(Me.grpLines, "grpLines")
        Me.grpLines.Controls.Add(Me.LineViewer_Panel)
        Me.grpLines.Name = "grpLines"
        Me.grpLines.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        'lblMMHor
        '
        resources.ApplyResources(Me.lblMMHor, "lblMMHor")
        Me.lblMMHor.BackColor = System.Drawing.Color.Transparent
        Me.lblMMHor.Name = "lblMMHor"
        '
        'nudMaxHorOff
        '
        resources.ApplyResources(Me.nudMaxHorOff, "nudMaxHorOff")
        Me.nudMaxHorOff.DecimalPlaces = 1
        Me.nudMaxHorOff.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMaxHorOff.Name = "nudMaxHorOff"
        '
        'lblPerc
        '
        resources.ApplyResources(Me.lblPerc, "lblPerc")
        Me.lblPerc.BackColor = System.Drawing.Color.Transparent
        Me.lblPerc.Name = "lblPerc"
        '
        'nudMinRegConf
        '
        resources.ApplyResources(Me.nudMinRegConf, "nudMinRegConf")
        Me.nudMinRegConf.Name = "nudMinRegConf"
        '
        'lblMaxHor
        '
        Me.lblMaxHor.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxHor, "lblMaxHor")
        Me.lblMaxHor.Name = "lblMaxHor"
        '
        'lblMin
        '
        Me.lblMin.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMin, "lblMin")
        Me.lblMin.Name = "lblMin"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.Controls.Add(Me.ugbAuto, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAutomatic, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAnchor, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ugbAnchor, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ugbAuto
        '
        resources.ApplyResources(Me.ugbAuto, "ugbAuto")
        Me.ugbAuto.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.HeaderLine
        Me.ugbAuto.Controls.Add(Me.lblMMVer)
        Me.ugbAuto.Controls.Add(Me.nudMaxVerOff)
        Me.ugbAuto.Controls.Add(Me.lblMaxVer)
        Me.ugbAuto.Controls.Add(Me.lblMMHor)
        Me.ugbAuto.Controls.Add(Me.lblMin)
        Me.ugbAuto.Controls.Add(Me.lblPerc)
        Me.ugbAuto.Controls.Add(Me.lblMaxHor)
        Me.ugbAuto.Controls.Add(Me.nudMinRegConf)
        Me.ugbAuto.Controls.Add(Me.nudMaxHorOff)
        Me.ugbAuto.Name = "ugbAuto"
        '
        'lblMMVer
        '
        resources.ApplyResources(Me.lblMMVer, "lblMMVer")
        Me.lblMMVer.BackColor = System.Drawing.Color.Transparent
        Me.lblMMVer.Name = "lblMMVer"
        '
        'nudMaxVerOff
        '
        resources.ApplyResources(Me.nudMaxVerOff, "nudMaxVerOff")
        Me.nudMaxVerOff.DecimalPlaces = 1
        Me.nudMaxVerOff.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMaxVerOff.Name = "nudMaxVerOff"
        '
        'lblMaxVer
        '
        Me.lblMaxVer.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxVer, "lblMaxVer")
        Me.lblMaxVer.Name = "lblMaxVer"
        '
        'chkAutomatic
        '
        Me.chkAutomatic.BackColor = System.Drawing.Color.Transparent
        Me.chkAutomatic.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAutomatic, "chkAutomatic")
        Me.chkAutomatic.Name = "chkAutomatic"
        Me.chkAutomatic.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.chkAutomatic.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkAnchor
        '
        Me.chkAnchor.BackColor = System.Drawing.Color.Transparent
        Me.chkAnchor.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAnchor, "chkAnchor")
        Me.chkAnchor.Name = "chkAnchor"
        Me.chkAnchor.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.chkAnchor.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ugbAnchor
        '
        resources.ApplyResources(Me.ugbAnchor, "ugbAnchor")
        Me.ugbAnchor.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.HeaderLine
        Me.ugbAnchor.Controls.Add(Me.btnRefresh)
        Me.ugbAnchor.Controls.Add(Me.lblLoc)
        Me.ugbAnchor.Controls.Add(Me.cmbAnchorLoc)
        Me.ugbAnchor.Name = "ugbAnchor"
        '
        'btnRefresh
        '
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Me.btnRefresh.Image = My.Resources.Resources.Refresh
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lblLoc
        '
        resources.ApplyResources(Me.lblLoc, "lblLoc")
        Me.lblLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc.Name = "lblLoc"
        '
        'cmbAnchorLoc
        '
        resources.ApplyResources(Me.cmbAnchorLoc, "cmbAnchorLoc")
        Me.cmbAnchorLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbAnchorLoc.Name = "cmbAnchorLoc"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ctlMasterItem
        '
        Me.Controls.Add(Me.grpLineSettings)
        Me.Controls.Add(Me.grpLines)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Name = "ctlMasterItem"
        resources.ApplyResources(Me, "$this")
        Me.LineViewer_Panel.ResumeLayout(False)
        CType(Me.LineViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManyComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLineSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLineSettings.ResumeLayout(False)
        Me.grpLineSettings.PerformLayout()
        CType(Me.grpLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLines.ResumeLayout(False)
        CType(Me.nudMaxHorOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinRegConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.ugbAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugbAuto.ResumeLayout(False)
        CType(Me.nudMaxVerOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutomatic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnchor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugbAnchor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugbAnchor.ResumeLayout(False)
        Me.ugbAnchor.PerformLayout()
        CType(Me.cmbAnchorLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LineViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents LineViewer_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpLineSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpLines As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblMaxHor As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents lblMMHor As System.Windows.Forms.Label
    Friend WithEvents nudMaxHorOff As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPerc As System.Windows.Forms.Label
    Friend WithEvents nudMinRegConf As System.Windows.Forms.NumericUpDown
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkAutomatic As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAnchor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ugbAuto As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ugbAnchor As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents cmbAnchorLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblMaxVer As System.Windows.Forms.Label
    Friend WithEvents lblMMVer As System.Windows.Forms.Label
    Friend WithEvents nudMaxVerOff As System.Windows.Forms.NumericUpDown
End Class
