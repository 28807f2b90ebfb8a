<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDocEditor

    ''' <summary>
    ''' The field list (left, CtlFieldGroups1 with the XDoc-fields toggle in the header) beside the
    ''' page viewer (right), with a splitter between them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel_Left = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btnShowXDocFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CtlFieldGroups1_Panel = New System.Windows.Forms.Panel()
        Me.CtlFieldGroups1 = New Galtarix.ProjectExtension.ctlFieldGroups()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel_Right = New System.Windows.Forms.Panel()
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel_Left.SuspendLayout()
        Me.CtlFieldGroups1_Panel.SuspendLayout()
        Me.Panel_Right.SuspendLayout()
        Me.SuspendLayout()
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Height = 24
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHeader.Text = ctlDocEditor_lng.DefaultHeaderLabel
        Me.lblHeader.Name = "lblHeader"
        Me.btnShowXDocFields.Style = Infragistics.Win.EditCheckStyle.Button
        Me.btnShowXDocFields.Size = New System.Drawing.Size(22, 20)
        Me.btnShowXDocFields.Checked = True
        Me.btnShowXDocFields.Text = "X"
        Me.btnShowXDocFields.Name = "btnShowXDocFields"
        Me.lblHeader.Controls.Add(Me.btnShowXDocFields)
        Me.CtlFieldGroups1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFieldGroups1.Name = "CtlFieldGroups1"
        Me.CtlFieldGroups1_Panel.Controls.Add(Me.CtlFieldGroups1)
        Me.CtlFieldGroups1_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFieldGroups1_Panel.Name = "CtlFieldGroups1_Panel"
        Me.Panel_Left.Controls.Add(Me.CtlFieldGroups1_Panel)
        Me.Panel_Left.Controls.Add(Me.lblHeader)
        Me.Panel_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_Left.Width = 260
        Me.Panel_Left.Name = "Panel_Left"
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Splitter1.Width = 4
        Me.Splitter1.Name = "Splitter1"
        Me.MpsViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.Panel_Right.Controls.Add(Me.MpsViewer1)
        Me.Panel_Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Right.Name = "Panel_Right"
        Me.Controls.Add(Me.Panel_Right)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel_Left)
        Me.Name = "ctlDocEditor"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.Panel_Left.ResumeLayout(False)
        Me.CtlFieldGroups1_Panel.ResumeLayout(False)
        Me.Panel_Right.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
