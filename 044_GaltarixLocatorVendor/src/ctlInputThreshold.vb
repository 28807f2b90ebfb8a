Public Class ctlInputThreshold
    ''' <summary>
    ''' Guard flag: while False, both ValueChanged handlers skip syncing and raise no Modified. It
    ''' starts False, so nothing syncs until Init runs.
    ''' </summary>
    Dim m_InitialVal As Boolean
    Public Sub Init(ByVal value As Double)
        ' Cleared so the two assignments below raise no Modified. Both controls hold the value
        ' times 100, e.g. 0.25 becomes 25.
        m_InitialVal = False
        NumInputThreshold.Value = CInt(value * 100)
        tbInputThreshold.Value = value * 100
        m_InitialVal = True
    End Sub

    Public Event Modified()

    Public Property value() As Double

        Get
            Dim dTemp As Decimal
            dTemp = NumInputThreshold.Value
            ' Scales back down by 100, e.g. 25 gives 0.25.
            dTemp = dTemp / 100
            Return dTemp
        End Get
        Set(ByVal newValue As Double)
            ' Only the numeric control is set here. Its ValueChanged handler then moves the
            ' trackbar and raises Modified if the flag is set.
            NumInputThreshold.Value = CInt(newValue * 100)
        End Set
    End Property

    Private Sub tbInputThreshold_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbInputThreshold.ValueChanged
        If m_InitialVal Then
            ' Cleared so writing the other control doesn't echo back here or raise Modified twice.
            m_InitialVal = False
            NumInputThreshold.Value = tbInputThreshold.Value
            m_InitialVal = True
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub NumInputThreshold_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumInputThreshold.ValueChanged
        If m_InitialVal Then
            ' Same guard as the trackbar handler, in the other direction.
            m_InitialVal = False
            tbInputThreshold.Value = NumInputThreshold.Value
            m_InitialVal = True
            RaiseEvent Modified()
        End If
    End Sub
End Class
