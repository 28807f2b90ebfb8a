<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAmountFormatting
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkNegativeAmounts As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uceDecimalSymbol As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceNoSymbolsAmounts As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceNoSymbolsTaxRates As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAmountFormatting))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkNegativeAmounts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uceDecimalSymbol = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uceNoSymbolsAmounts = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uceNoSymbolsTaxRates = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.uceDecimalSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceNoSymbolsAmounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceNoSymbolsTaxRates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkNegativeAmounts
        '
        Me.chkNegativeAmounts.BackColor = System.Drawing.Color.Transparent
        Me.chkNegativeAmounts.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkNegativeAmounts, "chkNegativeAmounts")
        Me.chkNegativeAmounts.Name = "chkNegativeAmounts"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uceDecimalSymbol
        '
        Me.uceDecimalSymbol.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceDecimalSymbol, "uceDecimalSymbol")
        Me.uceDecimalSymbol.Name = "uceDecimalSymbol"
        '
        'uceNoSymbolsAmounts
        '
        Me.uceNoSymbolsAmounts.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceNoSymbolsAmounts, "uceNoSymbolsAmounts")
        Me.uceNoSymbolsAmounts.Name = "uceNoSymbolsAmounts"
        '
        'uceNoSymbolsTaxRates
        '
        Me.uceNoSymbolsTaxRates.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceNoSymbolsTaxRates, "uceNoSymbolsTaxRates")
        Me.uceNoSymbolsTaxRates.Name = "uceNoSymbolsTaxRates"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.uceDecimalSymbol)
        Me.UltraGroupBox1.Controls.Add(Me.uceNoSymbolsAmounts)
        Me.UltraGroupBox1.Controls.Add(Me.uceNoSymbolsTaxRates)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ctlAmountFormatting
        '
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.chkNegativeAmounts)
        Me.Name = "ctlAmountFormatting"
        resources.ApplyResources(Me, "$this")
        CType(Me.uceDecimalSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceNoSymbolsAmounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceNoSymbolsTaxRates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
