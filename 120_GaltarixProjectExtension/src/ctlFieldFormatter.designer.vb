<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFieldFormatter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MpsFormatterList_Panel As System.Windows.Forms.Panel
    Friend WithEvents gpbDefaultFormatter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDefaultDateFormatter As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDfltDateFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboDfltAmountFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFieldFormatter))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.MpsFormatterList_Panel = New System.Windows.Forms.Panel()
        Me.MpsFormatterList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.gpbDefaultFormatter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboDfltDateFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboDfltAmountFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblDefaultDateFormatter = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MpsFormatterList_Panel.SuspendLayout()
        CType(Me.MpsFormatterList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbDefaultFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDefaultFormatter.SuspendLayout()
        CType(Me.cboDfltDateFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDfltAmountFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnProperties.Appearance = Appearance1
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnRename.Appearance = Appearance2
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnRemove.Appearance = Appearance3
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.btnAdd.Appearance = Appearance4
        Me.btnAdd.Name = "btnAdd"
        '
        'MpsFormatterList_Panel
        '
        resources.ApplyResources(Me.MpsFormatterList_Panel, "MpsFormatterList_Panel")
        Me.MpsFormatterList_Panel.Controls.Add(Me.MpsFormatterList)
        Me.MpsFormatterList_Panel.Name = "MpsFormatterList_Panel"
        '
        'MpsFormatterList
        '
        resources.ApplyResources(Me.MpsFormatterList, "MpsFormatterList")
        Me.MpsFormatterList.Name = "MpsFormatterList"
        Me.MpsFormatterList.OcxState = CType(resources.GetObject("MpsFormatterList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'gpbDefaultFormatter
        '
        resources.ApplyResources(Me.gpbDefaultFormatter, "gpbDefaultFormatter")
        Me.gpbDefaultFormatter.Controls.Add(Me.cboDfltDateFormatter)
        Me.gpbDefaultFormatter.Controls.Add(Me.cboDfltAmountFormatter)
        Me.gpbDefaultFormatter.Controls.Add(Me.lblDefaultDateFormatter)
        Me.gpbDefaultFormatter.Controls.Add(Me.Label1)
        Me.gpbDefaultFormatter.Name = "gpbDefaultFormatter"
        Me.gpbDefaultFormatter.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cboDfltDateFormatter
        '
        resources.ApplyResources(Me.cboDfltDateFormatter, "cboDfltDateFormatter")
        Me.cboDfltDateFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDfltDateFormatter.Name = "cboDfltDateFormatter"
        '
        'cboDfltAmountFormatter
        '
        resources.ApplyResources(Me.cboDfltAmountFormatter, "cboDfltAmountFormatter")
        Me.cboDfltAmountFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDfltAmountFormatter.Name = "cboDfltAmountFormatter"
        '
        'lblDefaultDateFormatter
        '
        Me.lblDefaultDateFormatter.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDefaultDateFormatter, "lblDefaultDateFormatter")
        Me.lblDefaultDateFormatter.Name = "lblDefaultDateFormatter"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ctlFieldFormatter
        '
        Me.Controls.Add(Me.gpbDefaultFormatter)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.MpsFormatterList_Panel)
        Me.Name = "ctlFieldFormatter"
        resources.ApplyResources(Me, "$this")
        Me.MpsFormatterList_Panel.ResumeLayout(False)
        CType(Me.MpsFormatterList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbDefaultFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDefaultFormatter.ResumeLayout(False)
        Me.gpbDefaultFormatter.PerformLayout()
        CType(Me.cboDfltDateFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDfltAmountFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MpsFormatterList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
End Class
