Partial Class dlgZoneSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbPage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblPage As System.Windows.Forms.Label
	Friend WithEvents lblHeight As System.Windows.Forms.Label
	Friend WithEvents lblWidth As System.Windows.Forms.Label
	Friend WithEvents lblTop As System.Windows.Forms.Label
	Friend WithEvents lblLeft As System.Windows.Forms.Label
	Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
	Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tbName As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents ViewerBOR As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents btnTest As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tbTest As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents lblUnit1 As System.Windows.Forms.Label
	Friend WithEvents lblUnit2 As System.Windows.Forms.Label
	Friend WithEvents lblUnit3 As System.Windows.Forms.Label
	Friend WithEvents lblUnit4 As System.Windows.Forms.Label
	Friend WithEvents lblBOR As System.Windows.Forms.Label
    Friend WithEvents chkBRTest As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBREnable As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents lblBRStatus As System.Windows.Forms.Label
    Friend WithEvents groupBR_Panel As System.Windows.Forms.Panel
    Friend WithEvents nudLeft As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents nudTop As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents nudWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents nudHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents grbRecognitionTest As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grbRecognitionTest_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbGeneral_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents grpGeneral As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpBR As Infragistics.Win.Misc.UltraGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgZoneSettings))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmbPage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblPage = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblTop = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.ViewerBOR = New Galtarix.Memphis.Viewer.AxMpsViewer
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.lblName = New System.Windows.Forms.Label
        Me.tbName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.grbRecognitionTest = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbTest = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnTest = New Infragistics.Win.Misc.UltraButton
        Me.lblUnit1 = New System.Windows.Forms.Label
        Me.lblUnit2 = New System.Windows.Forms.Label
        Me.lblUnit3 = New System.Windows.Forms.Label
        Me.lblUnit4 = New System.Windows.Forms.Label
        Me.chkBRTest = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblBOR = New System.Windows.Forms.Label
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.grbGeneral_Panel = New System.Windows.Forms.Panel
        Me.grpGeneral = New Infragistics.Win.Misc.UltraGroupBox
        Me.nudTop = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudLeft = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.grbRecognitionTest_Panel = New System.Windows.Forms.Panel
        Me.groupBR_Panel = New System.Windows.Forms.Panel
        Me.grpBR = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblBRStatus = New System.Windows.Forms.Label
        Me.chkBREnable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.PanelTop = New System.Windows.Forms.Panel
        CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewerBOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbRecognitionTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbRecognitionTest.SuspendLayout()
        CType(Me.tbTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        Me.grbGeneral_Panel.SuspendLayout()
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneral.SuspendLayout()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbRecognitionTest_Panel.SuspendLayout()
        Me.groupBR_Panel.SuspendLayout()
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBR.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbPage
        '
        Me.cmbPage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        resources.ApplyResources(Me.cmbPage, "cmbPage")
        Me.cmbPage.MaxLength = 0
        Me.cmbPage.Name = "cmbPage"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPage, "lblPage")
        Me.lblPage.Name = "lblPage"
        '
        'lblHeight
        '
        Me.lblHeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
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
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.Name = "lblLeft"
        '
        'ViewerBOR
        '
        resources.ApplyResources(Me.ViewerBOR, "ViewerBOR")
        Me.ViewerBOR.Name = "ViewerBOR"
        Me.ViewerBOR.OcxState = CType(resources.GetObject("ViewerBOR.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Name = "btnClose"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'tbName
        '
        resources.ApplyResources(Me.tbName, "tbName")
        Me.tbName.Name = "tbName"
        '
        'grbRecognitionTest
        '
        Me.grbRecognitionTest.Controls.Add(Me.tbTest)
        Me.grbRecognitionTest.Controls.Add(Me.btnTest)
        resources.ApplyResources(Me.grbRecognitionTest, "grbRecognitionTest")
        Me.grbRecognitionTest.Name = "grbRecognitionTest"
        Me.grbRecognitionTest.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbTest
        '
        resources.ApplyResources(Me.tbTest, "tbTest")
        Me.tbTest.Name = "tbTest"
        Me.tbTest.ReadOnly = True
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnTest.Appearance = Appearance1
        Me.btnTest.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnTest.Name = "btnTest"
        '
        'lblUnit1
        '
        Me.lblUnit1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit1, "lblUnit1")
        Me.lblUnit1.Name = "lblUnit1"
        '
        'lblUnit2
        '
        Me.lblUnit2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit2, "lblUnit2")
        Me.lblUnit2.Name = "lblUnit2"
        '
        'lblUnit3
        '
        Me.lblUnit3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit3, "lblUnit3")
        Me.lblUnit3.Name = "lblUnit3"
        '
        'lblUnit4
        '
        Me.lblUnit4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit4, "lblUnit4")
        Me.lblUnit4.Name = "lblUnit4"
        '
        'chkBRTest
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Me.chkBRTest.Appearance = Appearance2
        Me.chkBRTest.BackColor = System.Drawing.Color.Transparent
        Me.chkBRTest.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkBRTest, "chkBRTest")
        Me.chkBRTest.Name = "chkBRTest"
        Me.chkBRTest.Style = Infragistics.Win.EditCheckStyle.Switch
        '
        'lblBOR
        '
        Me.lblBOR.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblBOR, "lblBOR")
        Me.lblBOR.Name = "lblBOR"
        '
        'PanelBottom
        '
        resources.ApplyResources(Me.PanelBottom, "PanelBottom")
        Me.PanelBottom.Controls.Add(Me.btnHelp)
        Me.PanelBottom.Controls.Add(Me.grbGeneral_Panel)
        Me.PanelBottom.Controls.Add(Me.grbRecognitionTest_Panel)
        Me.PanelBottom.Controls.Add(Me.groupBR_Panel)
        Me.PanelBottom.Controls.Add(Me.btnClose)
        Me.PanelBottom.Name = "PanelBottom"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnHelp.Appearance = Appearance3
        Me.btnHelp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnHelp.Name = "btnHelp"
        '
        'grbGeneral_Panel
        '
        Me.grbGeneral_Panel.Controls.Add(Me.grpGeneral)
        resources.ApplyResources(Me.grbGeneral_Panel, "grbGeneral_Panel")
        Me.grbGeneral_Panel.Name = "grbGeneral_Panel"
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.nudTop)
        Me.grpGeneral.Controls.Add(Me.nudWidth)
        Me.grpGeneral.Controls.Add(Me.nudHeight)
        Me.grpGeneral.Controls.Add(Me.nudLeft)
        Me.grpGeneral.Controls.Add(Me.lblWidth)
        Me.grpGeneral.Controls.Add(Me.lblTop)
        Me.grpGeneral.Controls.Add(Me.lblLeft)
        Me.grpGeneral.Controls.Add(Me.lblPage)
        Me.grpGeneral.Controls.Add(Me.lblName)
        Me.grpGeneral.Controls.Add(Me.tbName)
        Me.grpGeneral.Controls.Add(Me.lblHeight)
        Me.grpGeneral.Controls.Add(Me.cmbPage)
        Me.grpGeneral.Controls.Add(Me.lblUnit1)
        Me.grpGeneral.Controls.Add(Me.lblUnit2)
        Me.grpGeneral.Controls.Add(Me.lblUnit3)
        Me.grpGeneral.Controls.Add(Me.lblUnit4)
        resources.ApplyResources(Me.grpGeneral, "grpGeneral")
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'nudTop
        '
        resources.ApplyResources(Me.nudTop, "nudTop")
        Me.nudTop.MaskInput = "nnnn.n"
        Me.nudTop.MaxValue = 10000
        Me.nudTop.MinValue = -10000
        Me.nudTop.Name = "nudTop"
        Me.nudTop.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.nudTop.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudTop.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'nudWidth
        '
        resources.ApplyResources(Me.nudWidth, "nudWidth")
        Me.nudWidth.MaskInput = "nnnn.n"
        Me.nudWidth.MaxValue = 10000
        Me.nudWidth.MinValue = -10000
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.nudWidth.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudWidth.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'nudHeight
        '
        resources.ApplyResources(Me.nudHeight, "nudHeight")
        Me.nudHeight.MaskInput = "nnnn.n"
        Me.nudHeight.MaxValue = 10000
        Me.nudHeight.MinValue = -10000
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.nudHeight.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudHeight.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'nudLeft
        '
        resources.ApplyResources(Me.nudLeft, "nudLeft")
        Me.nudLeft.MaskInput = "nnnn.n"
        Me.nudLeft.MaxValue = 10000
        Me.nudLeft.MinValue = -10000
        Me.nudLeft.Name = "nudLeft"
        Me.nudLeft.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.nudLeft.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudLeft.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        '
        'grbRecognitionTest_Panel
        '
        resources.ApplyResources(Me.grbRecognitionTest_Panel, "grbRecognitionTest_Panel")
        Me.grbRecognitionTest_Panel.Controls.Add(Me.grbRecognitionTest)
        Me.grbRecognitionTest_Panel.Name = "grbRecognitionTest_Panel"
        '
        'groupBR_Panel
        '
        Me.groupBR_Panel.Controls.Add(Me.grpBR)
        resources.ApplyResources(Me.groupBR_Panel, "groupBR_Panel")
        Me.groupBR_Panel.Name = "groupBR_Panel"
        '
        'grpBR
        '
        Me.grpBR.Controls.Add(Me.chkBRTest)
        Me.grpBR.Controls.Add(Me.lblBRStatus)
        Me.grpBR.Controls.Add(Me.chkBREnable)
        resources.ApplyResources(Me.grpBR, "grpBR")
        Me.grpBR.Name = "grpBR"
        Me.grpBR.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblBRStatus
        '
        Me.lblBRStatus.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBRStatus, "lblBRStatus")
        Me.lblBRStatus.Name = "lblBRStatus"
        '
        'chkBREnable
        '
        Me.chkBREnable.BackColor = System.Drawing.Color.Transparent
        Me.chkBREnable.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkBREnable, "chkBREnable")
        Me.chkBREnable.Name = "chkBREnable"
        '
        'PanelTop
        '
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTop.Controls.Add(Me.lblBOR)
        Me.PanelTop.Controls.Add(Me.ViewerBOR)
        Me.PanelTop.Name = "PanelTop"
        '
        'dlgZoneSettings
        '
        Me.AcceptButton = Me.btnClose
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgZoneSettings"
        Me.ShowInTaskbar = False
        CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewerBOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbRecognitionTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbRecognitionTest.ResumeLayout(False)
        Me.grbRecognitionTest.PerformLayout()
        CType(Me.tbTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.grbGeneral_Panel.ResumeLayout(False)
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneral.ResumeLayout(False)
        Me.grpGeneral.PerformLayout()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbRecognitionTest_Panel.ResumeLayout(False)
        Me.groupBR_Panel.ResumeLayout(False)
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBR.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
