''' <summary>
''' A progress dialog that a caller drives by setting its title, message, range and value, with a
''' "value/max" count label refreshed when Value or Max is set. Pressing Cancel only records a flag
''' and leaves the form open, so the caller's work loop must poll IsCanceled and stop itself.
''' </summary>
Public Class dlgSimpleProgress

#Region "Member Variables"
    Private m_bCanceled As Boolean = False
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Public Proerties"
    Public ReadOnly Property IsCanceled() As Boolean
        Get
            Return m_bCanceled
        End Get
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public WriteOnly Property Message() As String
        Set(ByVal value As String)
            Me.lblMessage.Text = value
        End Set
    End Property

    Public WriteOnly Property Min() As Integer
        Set(ByVal value As Integer)
            ' Raising Value before Minimum keeps the bar inside its range, e.g. Value 3 with Min =
            ' 5 becomes 5.
            If Me.ProgressBar.Value < value Then
                Me.ProgressBar.Value = value
            End If
            Me.ProgressBar.Minimum = value
        End Set
    End Property

    Public WriteOnly Property Max() As Integer
        Set(ByVal value As Integer)
            ' Clamped the same way, e.g. Value 10 with Max = 8 gives the label "8/8".
            If Me.ProgressBar.Value > value Then
                Me.ProgressBar.Value = value
            End If
            Me.ProgressBar.Maximum = value
            Me.lblCount.Text = Me.ProgressBar.Value.ToString() & "/" & Me.ProgressBar.Maximum.ToString()
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return Me.ProgressBar.Value
        End Get

        Set(ByVal value As Integer)
            ' The new value must lie within Minimum..Maximum, or ProgressBar throws
            ' ArgumentOutOfRangeException.
            Me.ProgressBar.Value = value
            Me.lblCount.Text = Me.ProgressBar.Value.ToString() & "/" & Me.ProgressBar.Maximum.ToString()
        End Set
    End Property
#End Region

#Region "Private methods"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Disabling the button makes the cancel request one-shot.
        Me.btnCancel.Enabled = False
        m_bCanceled = True
    End Sub

#End Region
End Class
