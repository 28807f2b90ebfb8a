<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAnchorProperties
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAnchorProperties))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbLocatorType = New System.Windows.Forms.RadioButton()
        Me.rbTextType = New System.Windows.Forms.RadioButton()
        Me.rbGraphicType = New System.Windows.Forms.RadioButton()
        Me.rbStructuralType = New System.Windows.Forms.RadioButton()
        Me.lbGeneralAnchorTypes = New System.Windows.Forms.Label()
        Me.PanelViewer = New System.Windows.Forms.Panel()
        Me.gbViewer = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PanelType = New System.Windows.Forms.Panel()
        Me.CtlAnchorGeneral = New Galtarix.Locator.AdvZone.ctlAnchorGeneral()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelViewer.SuspendLayout()
        CType(Me.gbViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbViewer.SuspendLayout()
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.ErrorProvider.SetIconAlignment(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.ErrorProvider.SetIconAlignment(Me.OK_Button, CType(resources.GetObject("OK_Button.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.OK_Button.Name = "OK_Button"
        '
        'btnHelp
        '
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance5
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.ErrorProvider.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnHelp.Name = "btnHelp"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.CausesValidation = False
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.ErrorProvider.SetIconAlignment(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbLocatorType)
        Me.Panel1.Controls.Add(Me.rbTextType)
        Me.Panel1.Controls.Add(Me.rbGraphicType)
        Me.Panel1.Controls.Add(Me.rbStructuralType)
        Me.Panel1.Controls.Add(Me.lbGeneralAnchorTypes)
        Me.ErrorProvider.SetIconAlignment(Me.Panel1, CType(resources.GetObject("Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.Panel1.Name = "Panel1"
        '
        'rbLocatorType
        '
        resources.ApplyResources(Me.rbLocatorType, "rbLocatorType")
        Me.rbLocatorType.Name = "rbLocatorType"
        Me.rbLocatorType.UseVisualStyleBackColor = True
        '
        'rbTextType
        '
        resources.ApplyResources(Me.rbTextType, "rbTextType")
        Me.ErrorProvider.SetIconAlignment(Me.rbTextType, CType(resources.GetObject("rbTextType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.rbTextType.Name = "rbTextType"
        Me.rbTextType.UseVisualStyleBackColor = True
        '
        'rbGraphicType
        '
        resources.ApplyResources(Me.rbGraphicType, "rbGraphicType")
        Me.ErrorProvider.SetIconAlignment(Me.rbGraphicType, CType(resources.GetObject("rbGraphicType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.rbGraphicType.Name = "rbGraphicType"
        Me.rbGraphicType.UseVisualStyleBackColor = True
        '
        'rbStructuralType
        '
        resources.ApplyResources(Me.rbStructuralType, "rbStructuralType")
        Me.rbStructuralType.Checked = True
        Me.ErrorProvider.SetIconAlignment(Me.rbStructuralType, CType(resources.GetObject("rbStructuralType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.rbStructuralType.Name = "rbStructuralType"
        Me.rbStructuralType.TabStop = True
        Me.rbStructuralType.UseVisualStyleBackColor = True
        '
        'lbGeneralAnchorTypes
        '
        Me.ErrorProvider.SetIconAlignment(Me.lbGeneralAnchorTypes, CType(resources.GetObject("lbGeneralAnchorTypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lbGeneralAnchorTypes, "lbGeneralAnchorTypes")
        Me.lbGeneralAnchorTypes.Name = "lbGeneralAnchorTypes"
        '
        'PanelViewer
        '
        resources.ApplyResources(Me.PanelViewer, "PanelViewer")
        Me.PanelViewer.Controls.Add(Me.gbViewer)
        Me.ErrorProvider.SetIconAlignment(Me.PanelViewer, CType(resources.GetObject("PanelViewer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PanelViewer.Name = "PanelViewer"
        '
        'gbViewer
        '
        resources.ApplyResources(Me.gbViewer, "gbViewer")
        Me.gbViewer.Controls.Add(Me.Viewer)
        Me.ErrorProvider.SetIconAlignment(Me.gbViewer, CType(resources.GetObject("gbViewer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.gbViewer.Name = "gbViewer"
        Me.gbViewer.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Viewer
        '
        resources.ApplyResources(Me.Viewer, "Viewer")
        Me.ErrorProvider.SetIconAlignment(Me.Viewer, CType(resources.GetObject("Viewer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.Viewer.Name = "Viewer"
        Me.Viewer.OcxState = CType(resources.GetObject("Viewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.PanelType)
        Me.Panel2.Controls.Add(Me.CtlAnchorGeneral)
        Me.ErrorProvider.SetIconAlignment(Me.Panel2, CType(resources.GetObject("Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.Panel2.Name = "Panel2"
        '
        'PanelType
        '
        resources.ApplyResources(Me.PanelType, "PanelType")
        Me.ErrorProvider.SetIconAlignment(Me.PanelType, CType(resources.GetObject("PanelType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PanelType.Name = "PanelType"
        '
        'CtlAnchorGeneral
        '
        Me.CtlAnchorGeneral.ActiveAnchorTypeControl = Nothing
        resources.ApplyResources(Me.CtlAnchorGeneral, "CtlAnchorGeneral")
        Me.CtlAnchorGeneral.CausesValidation = False
        Me.CtlAnchorGeneral.CountPages = 0
        Me.ErrorProvider.SetIconAlignment(Me.CtlAnchorGeneral, CType(resources.GetObject("CtlAnchorGeneral.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.CtlAnchorGeneral.Name = "CtlAnchorGeneral"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'dlgAnchorProperties
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.CausesValidation = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelViewer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "dlgAnchorProperties"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelViewer.ResumeLayout(False)
        CType(Me.gbViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbViewer.ResumeLayout(False)
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbTextType As System.Windows.Forms.RadioButton
    Friend WithEvents rbGraphicType As System.Windows.Forms.RadioButton
    Friend WithEvents rbStructuralType As System.Windows.Forms.RadioButton
    Friend WithEvents lbGeneralAnchorTypes As System.Windows.Forms.Label
    Friend WithEvents PanelViewer As System.Windows.Forms.Panel
    Friend WithEvents Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CtlAnchorGeneral As Galtarix.Locator.AdvZone.ctlAnchorGeneral
    Friend WithEvents gbViewer As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents PanelType As System.Windows.Forms.Panel
    Friend WithEvents rbLocatorType As System.Windows.Forms.RadioButton
End Class
