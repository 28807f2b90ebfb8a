Option Explicit On
Option Strict On

Imports Infragistics.Win.Misc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomizeHotkeys
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
#Region " Control Variables "

    Friend WithEvents btnHelp As UltraButton
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tlpHotkeysControl As System.Windows.Forms.TableLayoutPanel
#End Region

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomizeHotkeys))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tlpHotkeysControl = New System.Windows.Forms.TableLayoutPanel()
        Me.CtlCustomizeHotkeys1 = New Galtarix.ProjectExtension.ctlCustomizeHotkeys()
        Me.tlpHotkeysControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance6
        Me.btnHelp.Name = "btnHelp"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'tlpHotkeysControl
        '
        resources.ApplyResources(Me.tlpHotkeysControl, "tlpHotkeysControl")
        Me.tlpHotkeysControl.Controls.Add(Me.CtlCustomizeHotkeys1, 0, 0)
        Me.tlpHotkeysControl.Name = "tlpHotkeysControl"
        '
        'CtlCustomizeHotkeys1
        '
        Me.CtlCustomizeHotkeys1.AllowCustomKeycodes = False
        Me.CtlCustomizeHotkeys1.AllowCustomMenu = False
        resources.ApplyResources(Me.CtlCustomizeHotkeys1, "CtlCustomizeHotkeys1")
        Me.CtlCustomizeHotkeys1.Name = "CtlCustomizeHotkeys1"
        '
        'frmCustomizeHotkeys
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.tlpHotkeysControl)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomizeHotkeys"
        Me.ShowInTaskbar = False
        Me.tlpHotkeysControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents CtlCustomizeHotkeys1 As Galtarix.ProjectExtension.ctlCustomizeHotkeys

End Class
