<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOrderDateGeneral
    Inherits System.Windows.Forms.UserControl

    'Das UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents grpDateDetection_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpDateDetection As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbxResults_Panel As System.Windows.Forms.Panel
    Friend WithEvents gbxResults As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbDateFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpValidation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbOrderDate As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbOrderNumber As Infragistics.Win.UltraWinEditors.UltraComboEditor

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlOrderDateGeneral))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpDateDetection_Panel = New System.Windows.Forms.Panel()
        Me.grpDateDetection = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbDateFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.gbxResults_Panel = New System.Windows.Forms.Panel()
        Me.gbxResults = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbMinConf = New Galtarix.Shared.TrackBar()
        Me.txtMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpValidation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbOrderDate = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbOrderNumber = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDateDetection_Panel.SuspendLayout()
        CType(Me.grpDateDetection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDateDetection.SuspendLayout()
        CType(Me.cmbDateFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults_Panel.SuspendLayout()
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResults.SuspendLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpValidation.SuspendLayout()
        CType(Me.cmbOrderDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOrderNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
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
        Me.grpDateDetection.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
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
        'gbxResults_Panel
        '
        resources.ApplyResources(Me.gbxResults_Panel, "gbxResults_Panel")
        Me.gbxResults_Panel.Controls.Add(Me.gbxResults)
        Me.gbxResults_Panel.Name = "gbxResults_Panel"
        '
        'gbxResults
        '
        Me.gbxResults.Controls.Add(Me.tbMinConf)
        Me.gbxResults.Controls.Add(Me.txtMinConf)
        Me.gbxResults.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gbxResults, "gbxResults")
        Me.gbxResults.Name = "gbxResults"
        Me.gbxResults.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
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
        'grpValidation
        '
        resources.ApplyResources(Me.grpValidation, "grpValidation")
        Me.grpValidation.Controls.Add(Me.Label4)
        Me.grpValidation.Controls.Add(Me.cmbOrderDate)
        Me.grpValidation.Controls.Add(Me.Label3)
        Me.grpValidation.Controls.Add(Me.cmbOrderNumber)
        Me.grpValidation.Name = "grpValidation"
        Me.grpValidation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cmbOrderDate
        '
        resources.ApplyResources(Me.cmbOrderDate, "cmbOrderDate")
        Me.cmbOrderDate.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbOrderDate.MaxLength = 0
        Me.cmbOrderDate.Name = "cmbOrderDate"
        Me.cmbOrderDate.ShowOverflowIndicator = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmbOrderNumber
        '
        resources.ApplyResources(Me.cmbOrderNumber, "cmbOrderNumber")
        Me.cmbOrderNumber.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbOrderNumber.MaxLength = 0
        Me.cmbOrderNumber.Name = "cmbOrderNumber"
        Me.cmbOrderNumber.ShowOverflowIndicator = True
        '
        'ctlOrderDateGeneral
        '
        Me.Controls.Add(Me.grpValidation)
        Me.Controls.Add(Me.gbxResults_Panel)
        Me.Controls.Add(Me.grpDateDetection_Panel)
        Me.Name = "ctlOrderDateGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDateDetection_Panel.ResumeLayout(False)
        CType(Me.grpDateDetection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDateDetection.ResumeLayout(False)
        Me.grpDateDetection.PerformLayout()
        CType(Me.cmbDateFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults_Panel.ResumeLayout(False)
        CType(Me.gbxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResults.ResumeLayout(False)
        Me.gbxResults.PerformLayout()
        CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpValidation.ResumeLayout(False)
        Me.grpValidation.PerformLayout()
        CType(Me.cmbOrderDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOrderNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
