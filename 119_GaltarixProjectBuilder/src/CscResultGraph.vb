' Shows one classification result as a row: a percentage label, a bar drawn over a background
' strip, and a text box holding the class name. Confidence comes in as a fraction and is stored as
' a percent. The bar width is that percent of the strip's width. The bar color depends on whether
' the result counts as valid and whether it is flagged unconfident. Validity is judged against the
' threshold by the property setters, and by the result type's valid flag in SetClassState, which
' also asks the parent control for an error icon and tooltip text. Resizing recomputes the strip,
' the bar and the text box from the stored percent.
Option Explicit On 

Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Public Class CscResultGraph
    Public Const CONFIDENCE_THRESHOLD As Double = 0.7
    Public Const MAX_CLASS_CONFIDENCE As Double = 1
    Private m_Stretch As Boolean = True
    ''' <summary>
    ''' Stored as a percent, not a fraction: an input of 0.85 is held as 85. The bar width and every
    ''' threshold comparison use this scale.
    ''' </summary>
    Private m_ClassConfidence As Double = 100.0 'In percent
    ''' <summary>
    ''' Compared directly with m_ClassConfidence, so it is also a percent; 70 means a confidence of
    ''' 0.70 or more counts as valid.
    ''' </summary>
    Private m_ConfidenceThreshold As Double = 70.0 'In percent
    Private m_InvalidGraphColor As Color = SystemColors.HotTrack
    Private m_ValidGraphColor As Color = Color.Green
    Private m_ValidUnconfidentGraphColor As Color = Color.Yellow
    ''' <summary>
    ''' When Nothing, SetClassState still updates the bar but sets no error icon or tooltip.
    ''' </summary>
    Private m_MyParentCtl As ctlClassificationResults
    ''' <summary>
    ''' Only swaps the valid color for the unconfident color; it never changes the color of a bar
    ''' below the threshold.
    ''' </summary>
    Private m_bUnconfidentClass As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ParentCtrl() As ctlClassificationResults
        Get
            Return m_MyParentCtl
        End Get
        Set(ByVal Value As ctlClassificationResults)
            m_MyParentCtl = Value
        End Set
    End Property

    Public Property ControlBackColor() As Color
        Get
            Return BackColor
        End Get
        Set(ByVal value As Color)
            ' The text box and label take the same color so they blend into the control's
            ' background.
            txtClass.BackColor = value
            lblResult.BackColor = value
            BackColor = value
        End Set
    End Property

    Public Property GraphBackColor() As Color
        'Gets or sets the background color of the graph
        Get
            Return pcbGraphBack.BackColor
        End Get
        Set(ByVal value As Color)
            pcbGraphBack.BackColor = value
        End Set
    End Property

    Public Property InvalidGraphColor() As Color
        Get
            'Gets or sets the color of the graph when the class is invalid
            Return m_InvalidGraphColor
        End Get
        Set(ByVal Value As Color)
            m_InvalidGraphColor = Value
            ' Repaints only when the current state is invalid; otherwise the color is just stored
            ' and used on the next state change.
            If ClassConfidence < ConfidenceThreshold Then
                pcbGraph.BackColor = m_InvalidGraphColor
            End If
        End Set
    End Property

    Public Property ValidGraphColor() As Color
        'Gets or sets the color of the graph when the class is valid
        Get
            Return m_ValidGraphColor
        End Get
        Set(ByVal Value As Color)
            m_ValidGraphColor = Value
            ' The valid color is applied first and then overridden if the class is unconfident, so
            ' an unconfident valid bar never shows the plain valid color.
            If ClassConfidence >= ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If m_bUnconfidentClass = True Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
        End Set
    End Property
    Public Property ValidUnconfidentGraphColor() As Color
        'Gets or sets the color of the graph when the class is valid but unconfident
        Get
            Return m_ValidUnconfidentGraphColor
        End Get
        Set(ByVal Value As Color)
            m_ValidUnconfidentGraphColor = Value
            If ClassConfidence >= ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If m_bUnconfidentClass = True Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
        End Set
    End Property

    Public Property ClassName() As String
        Get
            Return Trim(txtClass.Text)
        End Get
        Set(ByVal Value As String)
            ' The leading space pads the text inside the box; the getter trims it off again, so
            ' setting "Cat" reads back "Cat".
            txtClass.Text = " " & Value
        End Set
    End Property

    Public Property ClassConfidence() As Double
        Get
            Return m_ClassConfidence
        End Get
        Set(ByVal value As Double)
            ' Takes a fraction: 0.85 becomes 85, is shown as "85.0%", and with a 200-pixel strip
            ' gives a 170-pixel bar. Nothing clamps the value, so 1.5 would give a 300-pixel bar.
            m_ClassConfidence = value * 100
            lblResult.Text = Format(m_ClassConfidence, "0.0") & "%"
            pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100

            If (m_ClassConfidence >= m_ConfidenceThreshold) Then
                pcbGraph.BackColor = m_ValidGraphColor
                If m_bUnconfidentClass = True Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            Else
                pcbGraph.BackColor = m_InvalidGraphColor
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the ClassConfidence setter, this picks the bar color from the result type's valid
    ''' flag rather than the threshold, so a valid result below the threshold still shows the valid
    ''' color.
    ''' </summary>
    Public Sub SetClassState(ByVal Confidence As Double, ByVal ResultType As CscResultType, ByVal bUnconfidentClass As Boolean)
        ' Sets the class state. Use this method to set the confidence and result type in a single call

        Dim iconResult As System.Drawing.Icon
        Dim errorText As String

        m_ClassConfidence = Confidence * 100
        lblResult.Text = Format(m_ClassConfidence, "0.0") & "%"
        pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100
        m_bUnconfidentClass = bUnconfidentClass

        ' Bit test: any result type with the valid flag set counts as valid, whatever other flags
        ' it also carries.
        If (ResultType And CscResultType.CSCRESULT_TYPE_VALID) > 0 Then
            pcbGraph.BackColor = m_ValidGraphColor
            If bUnconfidentClass = True Then
                pcbGraph.BackColor = m_ValidUnconfidentGraphColor
            End If
        Else
            pcbGraph.BackColor = m_InvalidGraphColor
        End If
        If Not m_MyParentCtl Is Nothing Then
            iconResult = m_MyParentCtl.GetIconFromResType(ResultType, True)
            errorText = m_MyParentCtl.GetStringFromResType(ResultType)
            If bUnconfidentClass = True Then
                ' The unconfident suffix is appended to the text for the result type, so the
                ' tooltip names both.
                errorText = errorText & m_MyParentCtl.GetStringFromRes("(unconfident)")
            End If

            ErrorProvider1.Icon = iconResult
            ' The icon sits at the middle left of the percentage label, and the text appears as
            ' its error tooltip.
            ErrorProvider1.SetIconAlignment(lblResult, ErrorIconAlignment.MiddleLeft)
            ErrorProvider1.SetError(lblResult, errorText)
        End If

    End Sub

    Public Property ConfidenceThreshold() As Double
        'Gets or sets the precentage confidence threshold of a valid class
        Get
            Return m_ConfidenceThreshold
        End Get
        Set(ByVal value As Double)
            m_ConfidenceThreshold = value
            ' Changing the threshold re-evaluates the current confidence at once, so the bar can
            ' flip between the valid and invalid colors.
            If (m_ClassConfidence >= m_ConfidenceThreshold) Then
                pcbGraph.BackColor = m_ValidGraphColor
                If m_bUnconfidentClass = True Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If

            Else
                pcbGraph.BackColor = m_InvalidGraphColor
            End If
        End Set
    End Property
    Public Property IsUnconfidentClass() As Boolean
        'Pass true to this function if the class is unconfident (CONFIDENCE_LOW)
        Get
            Return m_bUnconfidentClass
        End Get
        Set(ByVal value As Boolean)
            m_bUnconfidentClass = value
            ' Only the valid colors are refreshed here; a bar below the threshold keeps whatever
            ' color it already has.
            If (m_ClassConfidence >= m_ConfidenceThreshold) Then
                pcbGraph.BackColor = m_ValidGraphColor
                If m_bUnconfidentClass = True Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
            
        End Set
    End Property
    Private Sub CscResultGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'When the control is resized, the class-name textbox fills the rest of the control's width
        Dim pcbGraphBackWidth As Integer
        Dim ControlWidth As Integer
        Dim ClassRightBorder As Integer

        ' Example: a label at 10 that is 50 wide gives a border of 60. A control 261 wide then
        ' leaves 200, the strip becomes 120, and at 85% the bar is 102 pixels.
        ClassRightBorder = lblResult.Left + lblResult.Width
        ControlWidth = Me.Width - ClassRightBorder - 1
        If ControlWidth > 0 Then
            pcbGraphBack.Width = 0.6 * ControlWidth
            ' The bar is recomputed from the stored percent so it stays proportional after the
            ' strip changes width.
            pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100
            txtClass.Left = pcbGraphBack.Left + pcbGraphBack.Width
            ' The text box starts where the strip ends and takes the remaining width minus a
            ' 2-pixel margin.
            txtClass.Width = Me.Width - txtClass.Left - 2
        End If
    End Sub

End Class
