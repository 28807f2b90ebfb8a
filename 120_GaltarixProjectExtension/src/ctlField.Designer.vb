<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlField
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtFieldVal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFieldName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExtrFieldVal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtValid As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPercent As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim StateEditorButton1 As Infragistics.Win.UltraWinEditors.StateEditorButton = New Infragistics.Win.UltraWinEditors.StateEditorButton("Train")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Menu")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlField))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Menu")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtFieldVal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFieldName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtExtrFieldVal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtValid = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPercent = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnFieldTable = New System.Windows.Forms.Button()
        Me.lblTable = New Infragistics.Win.Misc.UltraLabel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkTableSuppressTraining = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.txtFieldVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExtrFieldVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFieldVal
        '
        Me.txtFieldVal.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.Color.White
        Appearance6.ForceApplyResources = "FontData|"
        StateEditorButton1.Appearance = Appearance6
        StateEditorButton1.Key = "Train"
        Me.txtFieldVal.ButtonsLeft.Add(StateEditorButton1)
        Appearance7.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Bottom
        resources.ApplyResources(Appearance7.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance7, "Appearance1")
        Appearance7.ForceApplyResources = "FontData|"
        EditorButton1.Appearance = Appearance7
        EditorButton1.Key = "Menu"
        Me.txtFieldVal.ButtonsRight.Add(EditorButton1)
        resources.ApplyResources(Me.txtFieldVal, "txtFieldVal")
        Me.txtFieldVal.Name = "txtFieldVal"
        '
        'lblFieldName
        '
        resources.ApplyResources(Me.lblFieldName, "lblFieldName")
        Me.lblFieldName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFieldName.Name = "lblFieldName"
        '
        'txtExtrFieldVal
        '
        resources.ApplyResources(Appearance8, "Appearance2")
        resources.ApplyResources(Appearance8.FontData, "Appearance2.FontData")
        Appearance8.ForceApplyResources = "FontData|"
        Me.txtExtrFieldVal.Appearance = Appearance8
        Me.txtExtrFieldVal.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Bottom
        resources.ApplyResources(Appearance13.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance13, "Appearance3")
        Appearance13.ForceApplyResources = "FontData|"
        EditorButton2.Appearance = Appearance13
        EditorButton2.Key = "Menu"
        Me.txtExtrFieldVal.ButtonsRight.Add(EditorButton2)
        resources.ApplyResources(Me.txtExtrFieldVal, "txtExtrFieldVal")
        Me.txtExtrFieldVal.Name = "txtExtrFieldVal"
        Me.txtExtrFieldVal.ReadOnly = True
        Me.txtExtrFieldVal.TabStop = False
        '
        'txtValid
        '
        Appearance9.BackColorDisabled = System.Drawing.Color.White
        resources.ApplyResources(Appearance9.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance9, "Appearance4")
        Appearance9.ForceApplyResources = "FontData|"
        Me.txtValid.Appearance = Appearance9
        resources.ApplyResources(Me.txtValid, "txtValid")
        Me.txtValid.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtValid.Name = "txtValid"
        Me.txtValid.ReadOnly = True
        Me.txtValid.TabStop = False
        '
        'txtPercent
        '
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Appearance11.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance11, "Appearance5")
        Appearance11.ForceApplyResources = "FontData|"
        Me.txtPercent.Appearance = Appearance11
        resources.ApplyResources(Me.txtPercent, "txtPercent")
        Me.txtPercent.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtPercent.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.ReadOnly = True
        Me.txtPercent.TabStop = False
        '
        'btnFieldTable
        '
        resources.ApplyResources(Me.btnFieldTable, "btnFieldTable")
        Me.btnFieldTable.Name = "btnFieldTable"
        Me.btnFieldTable.UseVisualStyleBackColor = True
        '
        'lblTable
        '
        resources.ApplyResources(Me.lblTable, "lblTable")
        Appearance12.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance12, "Appearance8")
        Appearance12.ForceApplyResources = "FontData|"
        Me.lblTable.Appearance = Appearance12
        Me.lblTable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Appearance.ImageVAlign = Infragistics.Win.VAlign.Top
        '
        'chkTableSuppressTraining
        '
        resources.ApplyResources(Me.chkTableSuppressTraining, "chkTableSuppressTraining")
        Me.chkTableSuppressTraining.Name = "chkTableSuppressTraining"
        '
        'ctlField
        '
        Me.Controls.Add(Me.chkTableSuppressTraining)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.btnFieldTable)
        Me.Controls.Add(Me.txtPercent)
        Me.Controls.Add(Me.txtFieldVal)
        Me.Controls.Add(Me.txtExtrFieldVal)
        Me.Controls.Add(Me.txtValid)
        Me.Controls.Add(Me.lblFieldName)
        Me.Name = "ctlField"
        resources.ApplyResources(Me, "$this")
        CType(Me.txtFieldVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExtrFieldVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnFieldTable As System.Windows.Forms.Button
    Friend WithEvents lblTable As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents chkTableSuppressTraining As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
