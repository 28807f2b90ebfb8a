<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableView
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPrevDoc As System.Windows.Forms.Button
    Friend WithEvents btnNextDoc As System.Windows.Forms.Button
    Friend WithEvents btnPrevPage As System.Windows.Forms.Button
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents btnNextPage As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnBestFit As System.Windows.Forms.Button
    Friend WithEvents btnFitToWidth As System.Windows.Forms.Button
    Friend WithEvents btnShowImage As System.Windows.Forms.Button
    Friend WithEvents btnShowText As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblDocument As System.Windows.Forms.Label
    Friend WithEvents Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents txtDocument As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPrevDoc = NewToolButton("|<")
        Me.btnNextDoc = NewToolButton(">|")
        Me.btnPrevPage = NewToolButton("<")
        Me.lblPage = New System.Windows.Forms.Label()
        Me.btnNextPage = NewToolButton(">")
        Me.btnZoomIn = NewToolButton("+")
        Me.btnZoomOut = NewToolButton("-")
        Me.btnBestFit = NewToolButton("[ ]")
        Me.btnFitToWidth = NewToolButton("<->")
        Me.btnShowImage = NewToolButton("Img")
        Me.btnShowText = NewToolButton("Txt")
        Me.btnHelp = NewToolButton("?")
        Me.lblDocument = New System.Windows.Forms.Label()
        Me.Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.txtDocument = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.lblPage.AutoSize = False
        Me.lblPage.Size = New System.Drawing.Size(60, 24)
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDocument.AutoSize = False
        Me.lblDocument.Size = New System.Drawing.Size(160, 24)
        Me.lblDocument.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPrevDoc, Me.btnPrevPage, Me.lblPage, Me.btnNextPage, Me.btnNextDoc, Me.btnZoomIn, Me.btnZoomOut, Me.btnBestFit, Me.btnFitToWidth, Me.btnShowImage, Me.btnShowText, Me.btnHelp, Me.lblDocument})
        Me.ToolPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolPanel.Height = 30
        Me.ToolPanel.Name = "ToolPanel"
        Me.Viewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Viewer.Name = "Viewer"
        Me.txtDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDocument.Multiline = True
        Me.txtDocument.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDocument.ReadOnly = True
        Me.txtDocument.Visible = False
        Me.txtDocument.Name = "txtDocument"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 600)
        Me.Controls.Add(Me.Viewer)
        Me.Controls.Add(Me.txtDocument)
        Me.Controls.Add(Me.ToolPanel)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "frmTableView"
        Me.ToolPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function NewToolButton(ByVal caption As String) As System.Windows.Forms.Button
        Dim b As New System.Windows.Forms.Button()
        b.Text = caption
        b.Size = New System.Drawing.Size(34, 24)
        Return b
    End Function
End Class
