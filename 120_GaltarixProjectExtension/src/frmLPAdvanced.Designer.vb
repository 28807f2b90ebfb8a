Option Explicit On
Option Strict On

Partial Class frmLPAdvanced
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents rtbHeaders As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbNonHeaders As System.Windows.Forms.RichTextBox
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLPAdvanced))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.rtbNonHeaders = New System.Windows.Forms.RichTextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.rtbHeaders = New System.Windows.Forms.RichTextBox()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.PanelMain.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'PanelMain
        '
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Controls.Add(Me.PanelBottom)
        Me.PanelMain.Controls.Add(Me.Splitter1)
        Me.PanelMain.Controls.Add(Me.PanelTop)
        Me.PanelMain.Name = "PanelMain"
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.Label2)
        Me.PanelBottom.Controls.Add(Me.rtbNonHeaders)
        resources.ApplyResources(Me.PanelBottom, "PanelBottom")
        Me.PanelBottom.Name = "PanelBottom"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Appearance3.BackColor = System.Drawing.Color.Blue
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance3.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance3.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.Label2.Appearance = Appearance3
        Me.Label2.Name = "Label2"
        '
        'rtbNonHeaders
        '
        resources.ApplyResources(Me.rtbNonHeaders, "rtbNonHeaders")
        Me.rtbNonHeaders.Name = "rtbNonHeaders"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Controls.Add(Me.rtbHeaders)
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.Name = "PanelTop"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Appearance1.BackColor = System.Drawing.Color.Blue
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance1.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance1.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        Appearance1.ForeColor = System.Drawing.Color.White
        Me.Label1.Appearance = Appearance1
        Me.Label1.Name = "Label1"
        '
        'rtbHeaders
        '
        resources.ApplyResources(Me.rtbHeaders, "rtbHeaders")
        Me.rtbHeaders.Name = "rtbHeaders"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance4.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnHelp.Appearance = Appearance4
        Me.btnHelp.Name = "btnHelp"
        '
        'frmLPAdvanced
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.btnOK)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmLPAdvanced"
        Me.ShowInTaskbar = False
        Me.PanelMain.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
