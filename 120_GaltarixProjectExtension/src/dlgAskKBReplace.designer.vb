<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAskKBReplace
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnYes As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
    Friend WithEvents picOldType1 As System.Windows.Forms.PictureBox
    Friend WithEvents picNewType1 As System.Windows.Forms.PictureBox
    Friend WithEvents picOldType2 As System.Windows.Forms.PictureBox
    Friend WithEvents picNewType2 As System.Windows.Forms.PictureBox
    Friend WithEvents picOldType3 As System.Windows.Forms.PictureBox
    Friend WithEvents picNewType3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOldDocCount As System.Windows.Forms.Label
    Friend WithEvents lblOldModified As System.Windows.Forms.Label
    Friend WithEvents lblNewModified As System.Windows.Forms.Label
    Friend WithEvents lblNewDocCount As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAskKBReplace))
        Me.btnYes = New Infragistics.Win.Misc.UltraButton()
        Me.btnNo = New Infragistics.Win.Misc.UltraButton()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.picOldType1 = New System.Windows.Forms.PictureBox()
        Me.picNewType1 = New System.Windows.Forms.PictureBox()
        Me.picOldType2 = New System.Windows.Forms.PictureBox()
        Me.picNewType2 = New System.Windows.Forms.PictureBox()
        Me.picOldType3 = New System.Windows.Forms.PictureBox()
        Me.picNewType3 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblOldDocCount = New System.Windows.Forms.Label()
        Me.lblOldModified = New System.Windows.Forms.Label()
        Me.lblNewModified = New System.Windows.Forms.Label()
        Me.lblNewDocCount = New System.Windows.Forms.Label()
        CType(Me.picOldType1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewType1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOldType2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewType2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOldType3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewType3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnYes
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btnYes, "btnYes")
        Me.btnYes.Name = "btnYes"
        '
        'btnNo
        '
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
        resources.ApplyResources(Me.btnNo, "btnNo")
        Me.btnNo.Name = "btnNo"
        '
        'lblMsg1
        '
        resources.ApplyResources(Me.lblMsg1, "lblMsg1")
        Me.lblMsg1.Name = "lblMsg1"
        '
        'picOldType1
        '
        resources.ApplyResources(Me.picOldType1, "picOldType1")
        Me.picOldType1.Name = "picOldType1"
        Me.picOldType1.TabStop = False
        '
        'picNewType1
        '
        resources.ApplyResources(Me.picNewType1, "picNewType1")
        Me.picNewType1.Name = "picNewType1"
        Me.picNewType1.TabStop = False
        '
        'picOldType2
        '
        resources.ApplyResources(Me.picOldType2, "picOldType2")
        Me.picOldType2.Name = "picOldType2"
        Me.picOldType2.TabStop = False
        '
        'picNewType2
        '
        resources.ApplyResources(Me.picNewType2, "picNewType2")
        Me.picNewType2.Name = "picNewType2"
        Me.picNewType2.TabStop = False
        '
        'picOldType3
        '
        resources.ApplyResources(Me.picOldType3, "picOldType3")
        Me.picOldType3.Name = "picOldType3"
        Me.picOldType3.TabStop = False
        '
        'picNewType3
        '
        resources.ApplyResources(Me.picNewType3, "picNewType3")
        Me.picNewType3.Name = "picNewType3"
        Me.picNewType3.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblOldDocCount
        '
        resources.ApplyResources(Me.lblOldDocCount, "lblOldDocCount")
        Me.lblOldDocCount.Name = "lblOldDocCount"
        '
        'lblOldModified
        '
        resources.ApplyResources(Me.lblOldModified, "lblOldModified")
        Me.lblOldModified.Name = "lblOldModified"
        '
        'lblNewModified
        '
        resources.ApplyResources(Me.lblNewModified, "lblNewModified")
        Me.lblNewModified.Name = "lblNewModified"
        '
        'lblNewDocCount
        '
        resources.ApplyResources(Me.lblNewDocCount, "lblNewDocCount")
        Me.lblNewDocCount.Name = "lblNewDocCount"
        '
        'dlgAskKBReplace
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNewModified)
        Me.Controls.Add(Me.lblNewDocCount)
        Me.Controls.Add(Me.lblOldModified)
        Me.Controls.Add(Me.lblOldDocCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picNewType3)
        Me.Controls.Add(Me.picOldType3)
        Me.Controls.Add(Me.picNewType2)
        Me.Controls.Add(Me.picOldType2)
        Me.Controls.Add(Me.picNewType1)
        Me.Controls.Add(Me.picOldType1)
        Me.Controls.Add(Me.lblMsg1)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAskKBReplace"
        CType(Me.picOldType1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNewType1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOldType2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNewType2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOldType3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNewType3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
