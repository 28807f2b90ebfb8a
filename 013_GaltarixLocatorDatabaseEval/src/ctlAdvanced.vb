' Edits four matching parameters of a database evaluator (a threshold and a distance for single
' fields and for records), each shown as a percentage on a paired trackbar and text box. Init
' fills labels from resources, copies the evaluator's four values into member fields and pushes
' them to the controls. Each user change updates its field, raises Changed and redraws both
' controls from the fields. Save reads the trackbars back into the fields and writes them to the
' evaluator, so Init must run first.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.DBEvaluator
Imports System.Resources
Public Class ctlAdvanced
    Private m_oDatabaseEvaluator As CscDatabaseEvaluator
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Locator.DatabaseEval.ctlAdvanced_lng", GetType(ctlAdvanced).Module.Assembly)
    Private m_Modified As Boolean = False
    ''' <summary>
    ''' True only while UpdateData runs, so the Scroll and TextChanged events its own writes trigger
    ''' are ignored instead of re-entering UpdateData.
    ''' </summary>
    Private m_UpdateData As Boolean = False

    ''' <summary>
    ''' Fields hold fractions; the controls show them multiplied by 100, so 0.6 appears as 60. Init
    ''' overwrites these defaults.
    ''' </summary>
    Private m_SingleFieldThreshold As Double = 0.6
    Private m_SingleFieldDistance As Double = 0.1
    Private m_RecordThreshold As Double = 0.6
    Private m_RecordDistance As Double = 0.1
    Public Event Changed()

    ''' <summary>
    ''' Every assignment raises Changed, whatever the value.
    ''' </summary>
    Private WriteOnly Property Modified() As Boolean
        Set(ByVal Value As Boolean)
            m_Modified = Value
            RaiseEvent Changed()
        End Set
    End Property


    Public Sub Init(ByVal oLocDef As CscLocatorDef)
        ' Set window strings from resource DLL
        LocalizeControls()
        m_oDatabaseEvaluator = oLocDef.LocatorMethod
        m_SingleFieldThreshold = m_oDatabaseEvaluator.SingleFieldThreshold
        m_SingleFieldDistance = m_oDatabaseEvaluator.SingleFieldDistance
        m_RecordThreshold = m_oDatabaseEvaluator.RecordThreshold
        m_RecordDistance = m_oDatabaseEvaluator.RecordDistance
        ' Pushes the loaded fields out to the trackbars and text boxes.
        UpdateData(False)
    End Sub

    Public Sub Save()
        SaveChanges()
    End Sub

    ' Loads Strings from the resource
    Private Sub LocalizeControls()

        Me.groupSingleField.Text = m_oResMgr.GetString("SingleField")
        Me.labelSingleFieldThreshold.Text = m_oResMgr.GetString("Threshold")
        Me.labelSingleFieldDistance.Text = m_oResMgr.GetString("Distance")
        Me.groupRecord.Text = m_oResMgr.GetString("Record")
        Me.labelRecordThreshold.Text = m_oResMgr.GetString("Threshold")
        Me.labelRecordDistance.Text = m_oResMgr.GetString("Distance")
    End Sub

    ' Copies data from UI to members (when Save = True) or from members to UI (when Save = False)
    Private Sub UpdateData(ByVal Save As Boolean)
        m_UpdateData = True
        If Save Then
            ' Trackbar integers become fractions here, for example 45 gives 0.45.
            m_SingleFieldThreshold = tbSingleFieldThreshold.Value / 100
            m_SingleFieldDistance = tbSingleFieldDistance.Value / 100
            m_RecordThreshold = tbRecordThreshold.Value / 100
            m_RecordDistance = tbRecordDistance.Value / 100
        Else

            ' CInt rounds half to even while the text shows the exact product, so 0.125 puts the
            ' trackbar at 12 but the text at "12.5". A product outside the trackbar's Minimum to
            ' Maximum range makes the Value assignment throw.
            tbSingleFieldThreshold.Value = CInt(m_SingleFieldThreshold * 100)
            editSingleFieldThreshold.Text = (m_SingleFieldThreshold * 100).ToString
            tbSingleFieldDistance.Value = CInt(m_SingleFieldDistance * 100)
            editSingleFieldDistance.Text = (m_SingleFieldDistance * 100).ToString
            tbRecordThreshold.Value = CInt(m_RecordThreshold * 100)
            editRecordThreshold.Text = (m_RecordThreshold * 100).ToString
            tbRecordDistance.Value = CInt(m_RecordDistance * 100)
            editRecordDistance.Text = (m_RecordDistance * 100).ToString
        End If
        m_UpdateData = False

    End Sub

    Private Sub SaveChanges()
        ' The trackbars are the source because every accepted text edit has already been mirrored
        ' onto them.
        UpdateData(True)
        m_oDatabaseEvaluator.SingleFieldThreshold = m_SingleFieldThreshold
        m_oDatabaseEvaluator.SingleFieldDistance = m_SingleFieldDistance
        m_oDatabaseEvaluator.RecordThreshold = m_RecordThreshold
        m_oDatabaseEvaluator.RecordDistance = m_RecordDistance
    End Sub

    Private Sub OnEditKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles editRecordDistance.KeyPress, editRecordThreshold.KeyPress, editSingleFieldDistance.KeyPress, editSingleFieldThreshold.KeyPress
        'Make TextBox accept only number
        If Not Char.IsNumber(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbSingleFieldThreshold_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSingleFieldThreshold.Scroll
        ' Skips events raised by UpdateData's own writes to the trackbar.
        If Not m_UpdateData Then
            m_SingleFieldThreshold = tbSingleFieldThreshold.Value / 100
            Modified = True
            ' Redraws the paired text box, for example slider 35 gives 0.35 and then the text
            ' "35".
            UpdateData(False)
        End If
    End Sub
    Private Sub tbSingleFieldDistance_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSingleFieldDistance.Scroll
        If Not m_UpdateData Then
            m_SingleFieldDistance = tbSingleFieldDistance.Value / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub tbRecordThreshold_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRecordThreshold.Scroll
        If Not m_UpdateData Then
            m_RecordThreshold = tbRecordThreshold.Value / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub tbRecordDistance_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRecordDistance.Scroll
        If Not m_UpdateData Then
            m_RecordDistance = tbRecordDistance.Value / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub editSingleFieldThreshold_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editSingleFieldThreshold.TextChanged
        ' An empty box is skipped, so clearing the text keeps the previous value until a digit is
        ' typed.
        If Not m_UpdateData AndAlso editSingleFieldThreshold.Text <> "" Then
            ' Typed "45" becomes 0.45; UpdateData then moves the trackbar to 45 and rewrites the
            ' text from the field.
            m_SingleFieldThreshold = Convert.ToInt32(editSingleFieldThreshold.Text) / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub editSingleFieldDistance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editSingleFieldDistance.TextChanged
        If Not m_UpdateData AndAlso editSingleFieldDistance.Text <> "" Then
            m_SingleFieldDistance = Convert.ToInt32(editSingleFieldDistance.Text) / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub editRecordThreshold_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editRecordThreshold.TextChanged
        ' Same pattern as the other text boxes: ignore the handler's own redraws and empty text,
        ' then store the percentage as a fraction.
        If Not m_UpdateData AndAlso editRecordThreshold.Text <> "" Then
            m_RecordThreshold = Convert.ToInt32(editRecordThreshold.Text) / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub
    Private Sub editRecordDistance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editRecordDistance.TextChanged
        If Not m_UpdateData AndAlso editRecordDistance.Text <> "" Then
            ' Text that is not a valid Int32 makes Convert.ToInt32 throw, so the field changes
            ' only when the text parses.
            m_RecordDistance = Convert.ToInt32(editRecordDistance.Text) / 100
            Modified = True
            UpdateData(False)
        End If
    End Sub

End Class
