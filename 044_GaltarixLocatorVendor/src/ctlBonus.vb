'--------------------------------------------------------------------------------
' Imports Statements
'--------------------------------------------------------------------------------

Public Class ctlBonus
    '--------------------------------------------------------------------------------
    ' Private Member Variables
    '--------------------------------------------------------------------------------
    Private m_InitialVal As Boolean


    '--------------------------------------------------------------------------------
    ' Public Delegate and Event Handlers
    '--------------------------------------------------------------------------------
    Public Delegate Sub ModifiedEventHandler()
    Public Event Modified As ModifiedEventHandler


    '--------------------------------------------------------------------------------
    ' Public Methods
    '--------------------------------------------------------------------------------
    Public Sub Init(ByVal value As Double, ByVal controlname As String)
        ' While m_InitialVal is False both ValueChanged handlers do nothing, so loading the
        ' controls here neither cross-syncs them nor raises Modified.
        m_InitialVal = False
        Dim intValue As Integer
        ' The value is held in hundredths, so 1.25 becomes 125; CInt rounds any finer fraction to
        ' the nearest whole number.
        intValue = CInt(value * 100)
        numBonusVal.Value = intValue
        tbBonusVal.Value = intValue
        m_InitialVal = True

        Me.Groupbox.Text = controlname
    End Sub


    '--------------------------------------------------------------------------------
    ' Properties
    '--------------------------------------------------------------------------------
    Public Property value() As Double
        Get
            ' This reverses the scaling in Init: a numeric value of 125 returns 1.25.
            Return CDbl(numBonusVal.Value / 100)
        End Get
        Set(ByVal Value As Double)
            ' After Init has run the guard is True, so this assignment also moves the track bar
            ' and raises Modified.
            numBonusVal.Value = CDec(Value * 100)
        End Set
    End Property


    '--------------------------------------------------------------------------------
    ' Event Handlers
    '--------------------------------------------------------------------------------
    Private Sub tbBonusVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBonusVal.ValueChanged
        If m_InitialVal Then
            ' The flag is cleared before updating the partner control, so that control's handler
            ' skips its own sync and Modified is raised only once per change.
            m_InitialVal = False
            numBonusVal.Value = tbBonusVal.Value
            m_InitialVal = True
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub numBonusVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numBonusVal.ValueChanged
        If m_InitialVal Then
            m_InitialVal = False
            ' CInt converts the Decimal for the track bar, rounding any fractional part.
            tbBonusVal.Value = CInt(numBonusVal.Value)
            m_InitialVal = True
            RaiseEvent Modified()
        End If
    End Sub


End Class
