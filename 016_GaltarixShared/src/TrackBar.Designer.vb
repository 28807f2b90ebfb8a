Partial Class TrackBar
    Inherits System.Windows.Forms.UserControl

#Region " dispose "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Designer generated code"
    Friend WithEvents picHandleDownActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleDownXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleDownDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleHorzActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleHorzXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleHorzDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleLeftActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleLeftXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleLeftDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleRightActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleRightXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleRightDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleUpActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleUpXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleUpDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleVertActiveXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleVertDisabledXP As System.Windows.Forms.PictureBox
    Friend WithEvents picHandleVertXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarBottomXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarHorzXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarLeftXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarRightXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertXP As System.Windows.Forms.PictureBox
    Friend WithEvents picBarTopXP As System.Windows.Forms.PictureBox
    Friend WithEvents picColors As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TrackBar))
        Me.picHandleDownActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleDownXP = New System.Windows.Forms.PictureBox()
        Me.picHandleDownDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleHorzActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleHorzXP = New System.Windows.Forms.PictureBox()
        Me.picHandleHorzDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleLeftActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleLeftXP = New System.Windows.Forms.PictureBox()
        Me.picHandleLeftDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleRightActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleRightXP = New System.Windows.Forms.PictureBox()
        Me.picHandleRightDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleUpActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleUpXP = New System.Windows.Forms.PictureBox()
        Me.picHandleUpDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleVertActiveXP = New System.Windows.Forms.PictureBox()
        Me.picHandleVertDisabledXP = New System.Windows.Forms.PictureBox()
        Me.picHandleVertXP = New System.Windows.Forms.PictureBox()
        Me.picBarBottomXP = New System.Windows.Forms.PictureBox()
        Me.picBarHorzXP = New System.Windows.Forms.PictureBox()
        Me.picBarLeftXP = New System.Windows.Forms.PictureBox()
        Me.picBarRightXP = New System.Windows.Forms.PictureBox()
        Me.picBarVertXP = New System.Windows.Forms.PictureBox()
        Me.picBarTopXP = New System.Windows.Forms.PictureBox()
        Me.picColors = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'picHandleDownActiveXP
        '
        Me.picHandleDownActiveXP.Image = CType(resources.GetObject("picHandleDownActiveXP.Image"), System.Drawing.Image)
        Me.picHandleDownActiveXP.Location = New System.Drawing.Point(8, 8)
        Me.picHandleDownActiveXP.Name = "picHandleDownActiveXP"
        Me.picHandleDownActiveXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleDownActiveXP.TabIndex = 0
        Me.picHandleDownActiveXP.TabStop = False
        Me.picHandleDownActiveXP.Visible = False
        '
        'picHandleDownXP
        '
        Me.picHandleDownXP.Image = CType(resources.GetObject("picHandleDownXP.Image"), System.Drawing.Image)
        Me.picHandleDownXP.Location = New System.Drawing.Point(48, 8)
        Me.picHandleDownXP.Name = "picHandleDownXP"
        Me.picHandleDownXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleDownXP.TabIndex = 1
        Me.picHandleDownXP.TabStop = False
        Me.picHandleDownXP.Visible = False
        '
        'picHandleDownDisabledXP
        '
        Me.picHandleDownDisabledXP.Image = CType(resources.GetObject("picHandleDownDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleDownDisabledXP.Location = New System.Drawing.Point(28, 8)
        Me.picHandleDownDisabledXP.Name = "picHandleDownDisabledXP"
        Me.picHandleDownDisabledXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleDownDisabledXP.TabIndex = 2
        Me.picHandleDownDisabledXP.TabStop = False
        Me.picHandleDownDisabledXP.Visible = False
        '
        'picHandleHorzActiveXP
        '
        Me.picHandleHorzActiveXP.Image = CType(resources.GetObject("picHandleHorzActiveXP.Image"), System.Drawing.Image)
        Me.picHandleHorzActiveXP.Location = New System.Drawing.Point(68, 8)
        Me.picHandleHorzActiveXP.Name = "picHandleHorzActiveXP"
        Me.picHandleHorzActiveXP.Size = New System.Drawing.Size(11, 22)
        Me.picHandleHorzActiveXP.TabIndex = 3
        Me.picHandleHorzActiveXP.TabStop = False
        Me.picHandleHorzActiveXP.Visible = False
        '
        'picHandleHorzXP
        '
        Me.picHandleHorzXP.Image = CType(resources.GetObject("picHandleHorzXP.Image"), System.Drawing.Image)
        Me.picHandleHorzXP.Location = New System.Drawing.Point(108, 8)
        Me.picHandleHorzXP.Name = "picHandleHorzXP"
        Me.picHandleHorzXP.Size = New System.Drawing.Size(11, 22)
        Me.picHandleHorzXP.TabIndex = 4
        Me.picHandleHorzXP.TabStop = False
        Me.picHandleHorzXP.Visible = False
        '
        'picHandleHorzDisabledXP
        '
        Me.picHandleHorzDisabledXP.Image = CType(resources.GetObject("picHandleHorzDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleHorzDisabledXP.Location = New System.Drawing.Point(88, 8)
        Me.picHandleHorzDisabledXP.Name = "picHandleHorzDisabledXP"
        Me.picHandleHorzDisabledXP.Size = New System.Drawing.Size(11, 22)
        Me.picHandleHorzDisabledXP.TabIndex = 5
        Me.picHandleHorzDisabledXP.TabStop = False
        Me.picHandleHorzDisabledXP.Visible = False
        '
        'picHandleLeftActiveXP
        '
        Me.picHandleLeftActiveXP.Image = CType(resources.GetObject("picHandleLeftActiveXP.Image"), System.Drawing.Image)
        Me.picHandleLeftActiveXP.Location = New System.Drawing.Point(8, 40)
        Me.picHandleLeftActiveXP.Name = "picHandleLeftActiveXP"
        Me.picHandleLeftActiveXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleLeftActiveXP.TabIndex = 6
        Me.picHandleLeftActiveXP.TabStop = False
        Me.picHandleLeftActiveXP.Visible = False
        '
        'picHandleLeftXP
        '
        Me.picHandleLeftXP.Image = CType(resources.GetObject("picHandleLeftXP.Image"), System.Drawing.Image)
        Me.picHandleLeftXP.Location = New System.Drawing.Point(8, 80)
        Me.picHandleLeftXP.Name = "picHandleLeftXP"
        Me.picHandleLeftXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleLeftXP.TabIndex = 7
        Me.picHandleLeftXP.TabStop = False
        Me.picHandleLeftXP.Visible = False
        '
        'picHandleLeftDisabledXP
        '
        Me.picHandleLeftDisabledXP.Image = CType(resources.GetObject("picHandleLeftDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleLeftDisabledXP.Location = New System.Drawing.Point(8, 60)
        Me.picHandleLeftDisabledXP.Name = "picHandleLeftDisabledXP"
        Me.picHandleLeftDisabledXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleLeftDisabledXP.TabIndex = 8
        Me.picHandleLeftDisabledXP.TabStop = False
        Me.picHandleLeftDisabledXP.Visible = False
        '
        'picHandleRightActiveXP
        '
        Me.picHandleRightActiveXP.Image = CType(resources.GetObject("picHandleRightActiveXP.Image"), System.Drawing.Image)
        Me.picHandleRightActiveXP.Location = New System.Drawing.Point(40, 40)
        Me.picHandleRightActiveXP.Name = "picHandleRightActiveXP"
        Me.picHandleRightActiveXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleRightActiveXP.TabIndex = 9
        Me.picHandleRightActiveXP.TabStop = False
        Me.picHandleRightActiveXP.Visible = False
        '
        'picHandleRightXP
        '
        Me.picHandleRightXP.Image = CType(resources.GetObject("picHandleRightXP.Image"), System.Drawing.Image)
        Me.picHandleRightXP.Location = New System.Drawing.Point(40, 80)
        Me.picHandleRightXP.Name = "picHandleRightXP"
        Me.picHandleRightXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleRightXP.TabIndex = 10
        Me.picHandleRightXP.TabStop = False
        Me.picHandleRightXP.Visible = False
        '
        'picHandleRightDisabledXP
        '
        Me.picHandleRightDisabledXP.Image = CType(resources.GetObject("picHandleRightDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleRightDisabledXP.Location = New System.Drawing.Point(40, 60)
        Me.picHandleRightDisabledXP.Name = "picHandleRightDisabledXP"
        Me.picHandleRightDisabledXP.Size = New System.Drawing.Size(21, 11)
        Me.picHandleRightDisabledXP.TabIndex = 11
        Me.picHandleRightDisabledXP.TabStop = False
        Me.picHandleRightDisabledXP.Visible = False
        '
        'picHandleUpActiveXP
        '
        Me.picHandleUpActiveXP.Image = CType(resources.GetObject("picHandleUpActiveXP.Image"), System.Drawing.Image)
        Me.picHandleUpActiveXP.Location = New System.Drawing.Point(124, 8)
        Me.picHandleUpActiveXP.Name = "picHandleUpActiveXP"
        Me.picHandleUpActiveXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleUpActiveXP.TabIndex = 12
        Me.picHandleUpActiveXP.TabStop = False
        Me.picHandleUpActiveXP.Visible = False
        '
        'picHandleUpXP
        '
        Me.picHandleUpXP.Image = CType(resources.GetObject("picHandleUpXP.Image"), System.Drawing.Image)
        Me.picHandleUpXP.Location = New System.Drawing.Point(160, 8)
        Me.picHandleUpXP.Name = "picHandleUpXP"
        Me.picHandleUpXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleUpXP.TabIndex = 13
        Me.picHandleUpXP.TabStop = False
        Me.picHandleUpXP.Visible = False
        '
        'picHandleUpDisabledXP
        '
        Me.picHandleUpDisabledXP.Image = CType(resources.GetObject("picHandleUpDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleUpDisabledXP.Location = New System.Drawing.Point(140, 8)
        Me.picHandleUpDisabledXP.Name = "picHandleUpDisabledXP"
        Me.picHandleUpDisabledXP.Size = New System.Drawing.Size(11, 21)
        Me.picHandleUpDisabledXP.TabIndex = 14
        Me.picHandleUpDisabledXP.TabStop = False
        Me.picHandleUpDisabledXP.Visible = False
        '
        'picHandleVertActiveXP
        '
        Me.picHandleVertActiveXP.Image = CType(resources.GetObject("picHandleVertActiveXP.Image"), System.Drawing.Image)
        Me.picHandleVertActiveXP.Location = New System.Drawing.Point(72, 40)
        Me.picHandleVertActiveXP.Name = "picHandleVertActiveXP"
        Me.picHandleVertActiveXP.Size = New System.Drawing.Size(22, 11)
        Me.picHandleVertActiveXP.TabIndex = 15
        Me.picHandleVertActiveXP.TabStop = False
        Me.picHandleVertActiveXP.Visible = False
        '
        'picHandleVertDisabledXP
        '
        Me.picHandleVertDisabledXP.Image = CType(resources.GetObject("picHandleVertDisabledXP.Image"), System.Drawing.Image)
        Me.picHandleVertDisabledXP.Location = New System.Drawing.Point(72, 60)
        Me.picHandleVertDisabledXP.Name = "picHandleVertDisabledXP"
        Me.picHandleVertDisabledXP.Size = New System.Drawing.Size(22, 11)
        Me.picHandleVertDisabledXP.TabIndex = 16
        Me.picHandleVertDisabledXP.TabStop = False
        Me.picHandleVertDisabledXP.Visible = False
        '
        'picHandleVertXP
        '
        Me.picHandleVertXP.Image = CType(resources.GetObject("picHandleVertXP.Image"), System.Drawing.Image)
        Me.picHandleVertXP.Location = New System.Drawing.Point(72, 80)
        Me.picHandleVertXP.Name = "picHandleVertXP"
        Me.picHandleVertXP.Size = New System.Drawing.Size(22, 11)
        Me.picHandleVertXP.TabIndex = 17
        Me.picHandleVertXP.TabStop = False
        Me.picHandleVertXP.Visible = False
        '
        'picBarBottomXP
        '
        Me.picBarBottomXP.Image = CType(resources.GetObject("picBarBottomXP.Image"), System.Drawing.Image)
        Me.picBarBottomXP.Location = New System.Drawing.Point(16, 104)
        Me.picBarBottomXP.Name = "picBarBottomXP"
        Me.picBarBottomXP.Size = New System.Drawing.Size(4, 2)
        Me.picBarBottomXP.TabIndex = 18
        Me.picBarBottomXP.TabStop = False
        Me.picBarBottomXP.Visible = False
        '
        'picBarHorzXP
        '
        Me.picBarHorzXP.Image = CType(resources.GetObject("picBarHorzXP.Image"), System.Drawing.Image)
        Me.picBarHorzXP.Location = New System.Drawing.Point(52, 104)
        Me.picBarHorzXP.Name = "picBarHorzXP"
        Me.picBarHorzXP.Size = New System.Drawing.Size(2, 4)
        Me.picBarHorzXP.TabIndex = 19
        Me.picBarHorzXP.TabStop = False
        Me.picBarHorzXP.Visible = False
        '
        'picBarLeftXP
        '
        Me.picBarLeftXP.Image = CType(resources.GetObject("picBarLeftXP.Image"), System.Drawing.Image)
        Me.picBarLeftXP.Location = New System.Drawing.Point(112, 104)
        Me.picBarLeftXP.Name = "picBarLeftXP"
        Me.picBarLeftXP.Size = New System.Drawing.Size(4, 2)
        Me.picBarLeftXP.TabIndex = 20
        Me.picBarLeftXP.TabStop = False
        Me.picBarLeftXP.Visible = False
        '
        'picBarRightXP
        '
        Me.picBarRightXP.Image = CType(resources.GetObject("picBarRightXP.Image"), System.Drawing.Image)
        Me.picBarRightXP.Location = New System.Drawing.Point(36, 104)
        Me.picBarRightXP.Name = "picBarRightXP"
        Me.picBarRightXP.Size = New System.Drawing.Size(2, 4)
        Me.picBarRightXP.TabIndex = 21
        Me.picBarRightXP.TabStop = False
        Me.picBarRightXP.Visible = False
        '
        'picBarVertXP
        '
        Me.picBarVertXP.Image = CType(resources.GetObject("picBarVertXP.Image"), System.Drawing.Image)
        Me.picBarVertXP.Location = New System.Drawing.Point(92, 104)
        Me.picBarVertXP.Name = "picBarVertXP"
        Me.picBarVertXP.Size = New System.Drawing.Size(4, 2)
        Me.picBarVertXP.TabIndex = 22
        Me.picBarVertXP.TabStop = False
        Me.picBarVertXP.Visible = False
        '
        'picBarTopXP
        '
        Me.picBarTopXP.Image = CType(resources.GetObject("picBarTopXP.Image"), System.Drawing.Image)
        Me.picBarTopXP.Location = New System.Drawing.Point(72, 104)
        Me.picBarTopXP.Name = "picBarTopXP"
        Me.picBarTopXP.Size = New System.Drawing.Size(4, 2)
        Me.picBarTopXP.TabIndex = 23
        Me.picBarTopXP.TabStop = False
        Me.picBarTopXP.Visible = False
        '
        'picColors
        '
        Me.picColors.Image = CType(resources.GetObject("picColors.Image"), System.Drawing.Image)
        Me.picColors.Location = New System.Drawing.Point(0, 0)
        Me.picColors.Name = "picColors"
        Me.picColors.Size = New System.Drawing.Size(4, 2)
        Me.picColors.TabIndex = 24
        Me.picColors.TabStop = False
        Me.picColors.Visible = False
        '
        'TrackBar
        '
        Me.Controls.Add(Me.picColors)
        Me.Controls.Add(Me.picBarTopXP)
        Me.Controls.Add(Me.picBarVertXP)
        Me.Controls.Add(Me.picBarRightXP)
        Me.Controls.Add(Me.picBarLeftXP)
        Me.Controls.Add(Me.picBarHorzXP)
        Me.Controls.Add(Me.picBarBottomXP)
        Me.Controls.Add(Me.picHandleVertXP)
        Me.Controls.Add(Me.picHandleVertDisabledXP)
        Me.Controls.Add(Me.picHandleVertActiveXP)
        Me.Controls.Add(Me.picHandleUpDisabledXP)
        Me.Controls.Add(Me.picHandleUpXP)
        Me.Controls.Add(Me.picHandleUpActiveXP)
        Me.Controls.Add(Me.picHandleRightDisabledXP)
        Me.Controls.Add(Me.picHandleRightXP)
        Me.Controls.Add(Me.picHandleRightActiveXP)
        Me.Controls.Add(Me.picHandleLeftDisabledXP)
        Me.Controls.Add(Me.picHandleLeftXP)
        Me.Controls.Add(Me.picHandleLeftActiveXP)
        Me.Controls.Add(Me.picHandleHorzDisabledXP)
        Me.Controls.Add(Me.picHandleHorzXP)
        Me.Controls.Add(Me.picHandleHorzActiveXP)
        Me.Controls.Add(Me.picHandleDownDisabledXP)
        Me.Controls.Add(Me.picHandleDownXP)
        Me.Controls.Add(Me.picHandleDownActiveXP)
        Me.Name = "TrackBar"
        Me.Size = New System.Drawing.Size(104, 45)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
