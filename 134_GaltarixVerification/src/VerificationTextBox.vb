' Text box for a data field in verification that records a verification mode and a field name. It
' makes itself read-only when given the read-only mode and shows a grey background whenever it is
' disabled.
Imports Galtarix.Cascade.Project

''' <summary>
''' Datafield control used in verification
''' </summary>
Public Class VerificationTextBox

    Private m_VerificationMode As CscVerificationMode = CscVerificationMode.CscVerificationModeInvalidOrEmptyFields
    Private m_sFieldName As String

    ''' <summary>
    ''' The background is set before the base handler runs, so listeners on EnabledChanged already
    ''' see the new color.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        If Me.Enabled = True Then
            MyBase.BackColor = Color.White
        Else
            MyBase.BackColor = Color.FromArgb(233, 233, 233)
        End If

        MyBase.OnEnabledChanged(e)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property VerificationMode() As CscVerificationMode
        Get
            Return m_VerificationMode
        End Get
        Set(ByVal value As CscVerificationMode)
            m_VerificationMode = value
            ' Only the read-only mode touches ReadOnly; assigning another mode afterwards leaves
            ' it True.
            If m_VerificationMode = CscVerificationMode.CscVerificationModeReadOnly Then
                Me.ReadOnly = True
            End If
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return m_sFieldName
        End Get
        Set(ByVal value As String)
            m_sFieldName = value
        End Set
    End Property
End Class
