Partial Class ValItem
    Inherits System.Windows.Forms.UserControl

    'The following code was written by the Visual Basic Windows Form Designer.
    'Do not modify it using the code editor.

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ValItem
        '
        Me.Name = "ValItem"
        Me.Size = New System.Drawing.Size(168, 150)
        Me.ResumeLayout(False)

    End Sub

End Class
