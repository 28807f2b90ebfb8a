<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchClasses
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchClasses))
        Me.lblAvailableClasses = New System.Windows.Forms.Label()
        Me.lblSelectedClasses = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnAddAll = New System.Windows.Forms.Button()
        Me.btnRemoveAll = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.lstBoxAvailableClasses = New System.Windows.Forms.ListBox()
        Me.lstBoxSelectedClasses = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lblAvailableClasses
        '
        resources.ApplyResources(Me.lblAvailableClasses, "lblAvailableClasses")
        Me.lblAvailableClasses.Name = "lblAvailableClasses"
        '
        'lblSelectedClasses
        '
        resources.ApplyResources(Me.lblSelectedClasses, "lblSelectedClasses")
        Me.lblSelectedClasses.Name = "lblSelectedClasses"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        resources.ApplyResources(Me.btnAddAll, "btnAddAll")
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnRemoveAll
        '
        resources.ApplyResources(Me.btnRemoveAll, "btnRemoveAll")
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lstBoxAvailableClasses
        '
        Me.lstBoxAvailableClasses.FormattingEnabled = True
        resources.ApplyResources(Me.lstBoxAvailableClasses, "lstBoxAvailableClasses")
        Me.lstBoxAvailableClasses.Name = "lstBoxAvailableClasses"
        Me.lstBoxAvailableClasses.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBoxAvailableClasses.Sorted = True
        '
        'lstBoxSelectedClasses
        '
        Me.lstBoxSelectedClasses.FormattingEnabled = True
        resources.ApplyResources(Me.lstBoxSelectedClasses, "lstBoxSelectedClasses")
        Me.lstBoxSelectedClasses.Name = "lstBoxSelectedClasses"
        Me.lstBoxSelectedClasses.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBoxSelectedClasses.Sorted = True
        '
        'frmBatchClasses
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstBoxSelectedClasses)
        Me.Controls.Add(Me.lstBoxAvailableClasses)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnRemoveAll)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAddAll)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lblSelectedClasses)
        Me.Controls.Add(Me.lblAvailableClasses)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatchClasses"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblAvailableClasses As System.Windows.Forms.Label
    Friend WithEvents lblSelectedClasses As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lstBoxAvailableClasses As System.Windows.Forms.ListBox
    Friend WithEvents lstBoxSelectedClasses As System.Windows.Forms.ListBox
End Class
