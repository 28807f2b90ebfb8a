Partial Public Class ctlFolderOptions
	Inherits System.Windows.Forms.UserControl

       'UserControl overrides dispose to clean up the component list.
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           If disposing Then
               If Not components Is Nothing Then
                   components.Dispose()
               End If
           End If
           MyBase.Dispose(disposing)
       End Sub

       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer

       Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents chkCanContainDocs As System.Windows.Forms.CheckBox
       Friend WithEvents GroupBox3 As Infragistics.Win.Misc.UltraGroupBox
       'NOTE: The following procedure is required by the Windows Form Designer
       'It can be modified using the Windows Form Designer.  
       'Do not modify it using the code editor.
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container()
           Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFolderOptions))
           Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
           Me.GroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
           Me.chkCanContainDocs = New System.Windows.Forms.CheckBox()
           Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
           CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.GroupBox3.SuspendLayout()
           CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.SuspendLayout()
           '
           'GroupBox3
           '
           Me.GroupBox3.Controls.Add(Me.chkCanContainDocs)
           resources.ApplyResources(Me.GroupBox3, "GroupBox3")
           Me.GroupBox3.Name = "GroupBox3"
           Me.GroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
           '
           'chkCanContainDocs
           '
           resources.ApplyResources(Me.chkCanContainDocs, "chkCanContainDocs")
           Me.chkCanContainDocs.BackColor = System.Drawing.Color.Transparent
           Me.chkCanContainDocs.Name = "chkCanContainDocs"
           Me.chkCanContainDocs.UseVisualStyleBackColor = False
           '
           'ErrorProvider1
           '
           Me.ErrorProvider1.ContainerControl = Me
           resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
           '
           'ctlFolderOptions
           '
           Me.Controls.Add(Me.GroupBox3)
           Me.Name = "ctlFolderOptions"
           resources.ApplyResources(Me, "$this")
           CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
           Me.GroupBox3.ResumeLayout(False)
           Me.GroupBox3.PerformLayout()
           CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
           Me.ResumeLayout(False)

       End Sub

End Class
