Partial Class ctlInvoiceDateGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tbMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbxResults As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxResults_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpDateDetection_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpDateDetection As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbDateFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpValidation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbInvoiceNumber As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbInvoiceDate As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbCustomerID As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbVATID As Infragistics.Win.UltraWinEditors.UltraComboEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlInvoiceDateGeneral))
        Me.gbxResults = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbMinConf = New Galtarix.Shared.TrackBar()
        Me.txtMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmbDateFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbxResults_Panel = New System.Windows.Forms.Panel()
        Me.grpDateDetection_Panel = New System.Windows.Forms.Panel()
        Me.grpDateDetection = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpValidation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbVATID = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbCustomerID = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbInvoiceDate = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbInvoiceNumber = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults.SuspendLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults_Panel.SuspendLayout()
        Me.grpDateDetection_Panel.SuspendLayout()
        CType(Me.grpDateDetection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDateDetection.SuspendLayout()
        CType(Me.grpValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpValidation.SuspendLayout()
        CType(Me.cmbVATID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCustomerID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInvoiceDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInvoiceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxResults
        '
        Me.gbxResults.Controls.Add(Me.tbMinConf)
        Me.gbxResults.Controls.Add(Me.txtMinConf)
        Me.gbxResults.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gbxResults, "gbxResults")
        Me.gbxResults.Name = "gbxResults"
        Me.gbxResults.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbMinConf
        '
        Me.tbMinConf.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConf, "tbMinConf")
        Me.tbMinConf.LargeChange = 10
        Me.tbMinConf.Maximum = 100
        Me.tbMinConf.Name = "tbMinConf"
        Me.tbMinConf.TickFrequency = 10
        '
        'txtMinConf
        '
        resources.ApplyResources(Me.txtMinConf, "txtMinConf")
        Me.txtMinConf.Name = "txtMinConf"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'cmbDateFormatter
        '
        Me.cmbDateFormatter.DropDownListWidth = -1
        Me.cmbDateFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbDateFormatter, "cmbDateFormatter")
        Me.cmbDateFormatter.MaxLength = 0
        Me.cmbDateFormatter.Name = "cmbDateFormatter"
        Me.cmbDateFormatter.ShowOverflowIndicator = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'gbxResults_Panel
        '
        resources.ApplyResources(Me.gbxResults_Panel, "gbxResults_Panel")
        Me.gbxResults_Panel.Controls.Add(Me.gbxResults)
        Me.gbxResults_Panel.Name = "gbxResults_Panel"
        '
        'grpDateDetection_Panel
        '
        Me.grpDateDetection_Panel.Controls.Add(Me.grpDateDetection)
        resources.ApplyResources(Me.grpDateDetection_Panel, "grpDateDetection_Panel")
        Me.grpDateDetection_Panel.Name = "grpDateDetection_Panel"
        '
        'grpDateDetection
        '
        Me.grpDateDetection.Controls.Add(Me.Label2)
        Me.grpDateDetection.Controls.Add(Me.cmbDateFormatter)
        resources.ApplyResources(Me.grpDateDetection, "grpDateDetection")
        Me.grpDateDetection.Name = "grpDateDetection"
        Me.grpDateDetection.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'grpValidation
        '
        resources.ApplyResources(Me.grpValidation, "grpValidation")
        Me.grpValidation.Controls.Add(Me.Label6)
        Me.grpValidation.Controls.Add(Me.cmbVATID)
        Me.grpValidation.Controls.Add(Me.Label5)
        Me.grpValidation.Controls.Add(Me.cmbCustomerID)
        Me.grpValidation.Controls.Add(Me.Label4)
        Me.grpValidation.Controls.Add(Me.cmbInvoiceDate)
        Me.grpValidation.Controls.Add(Me.Label3)
        Me.grpValidation.Controls.Add(Me.cmbInvoiceNumber)
        Me.grpValidation.Name = "grpValidation"
        Me.grpValidation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cmbVATID
        '
        resources.ApplyResources(Me.cmbVATID, "cmbVATID")
        Me.cmbVATID.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbVATID.MaxLength = 0
        Me.cmbVATID.Name = "cmbVATID"
        Me.cmbVATID.ShowOverflowIndicator = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cmbCustomerID
        '
        resources.ApplyResources(Me.cmbCustomerID, "cmbCustomerID")
        Me.cmbCustomerID.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbCustomerID.MaxLength = 0
        Me.cmbCustomerID.Name = "cmbCustomerID"
        Me.cmbCustomerID.ShowOverflowIndicator = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cmbInvoiceDate
        '
        resources.ApplyResources(Me.cmbInvoiceDate, "cmbInvoiceDate")
        Me.cmbInvoiceDate.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbInvoiceDate.MaxLength = 0
        Me.cmbInvoiceDate.Name = "cmbInvoiceDate"
        Me.cmbInvoiceDate.ShowOverflowIndicator = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmbInvoiceNumber
        '
        resources.ApplyResources(Me.cmbInvoiceNumber, "cmbInvoiceNumber")
        Me.cmbInvoiceNumber.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbInvoiceNumber.MaxLength = 0
        Me.cmbInvoiceNumber.Name = "cmbInvoiceNumber"
        Me.cmbInvoiceNumber.ShowOverflowIndicator = True
        '
        'ctlInvoiceDateGeneral
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.grpValidation)
        Me.Controls.Add(Me.grpDateDetection_Panel)
        Me.Controls.Add(Me.gbxResults_Panel)
        Me.Name = "ctlInvoiceDateGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults.ResumeLayout(False)
        Me.gbxResults.PerformLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults_Panel.ResumeLayout(False)
        Me.grpDateDetection_Panel.ResumeLayout(False)
        CType(Me.grpDateDetection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDateDetection.ResumeLayout(False)
        Me.grpDateDetection.PerformLayout()
        CType(Me.grpValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpValidation.ResumeLayout(False)
        Me.grpValidation.PerformLayout()
        CType(Me.cmbVATID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCustomerID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInvoiceDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInvoiceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
