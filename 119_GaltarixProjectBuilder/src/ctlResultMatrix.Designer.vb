Partial Class ctlResultMatrix
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CtlResultMatrixControl1 As ctlResultMatrixControl
    Friend WithEvents CscErrorMatrix1 As Galtarix.Cascade.Stat.AxCscErrorMatrix
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlResultMatrix))
        Me.CtlResultMatrixControl1 = New Galtarix.ProjectBuilder.ctlResultMatrixControl
        Me.CscErrorMatrix1 = New Galtarix.Cascade.Stat.AxCscErrorMatrix
        CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CtlResultMatrixControl1
        '
        Me.CtlResultMatrixControl1.AccessibleDescription = Nothing
        Me.CtlResultMatrixControl1.AccessibleName = Nothing
        resources.ApplyResources(Me.CtlResultMatrixControl1, "CtlResultMatrixControl1")
        Me.CtlResultMatrixControl1.BackColor = System.Drawing.SystemColors.Control
        Me.CtlResultMatrixControl1.BackgroundImage = Nothing
        Me.CtlResultMatrixControl1.Font = Nothing
        Me.CtlResultMatrixControl1.Name = "CtlResultMatrixControl1"
        '
        'CscErrorMatrix1
        '
        Me.CscErrorMatrix1.AccessibleDescription = Nothing
        Me.CscErrorMatrix1.AccessibleName = Nothing
        resources.ApplyResources(Me.CscErrorMatrix1, "CscErrorMatrix1")
        Me.CscErrorMatrix1.Font = Nothing
        Me.CscErrorMatrix1.Name = "CscErrorMatrix1"
        Me.CscErrorMatrix1.OcxState = CType(resources.GetObject("CscErrorMatrix1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ctlResultMatrix
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.CscErrorMatrix1)
        Me.Controls.Add(Me.CtlResultMatrixControl1)
        Me.Font = Nothing
        Me.Name = "ctlResultMatrix"
        CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
