''' <summary>
''' Draws a slider control with GDI+ and turns mouse, keyboard and wheel input into an integer Value
''' clamped to Minimum..Maximum. Every change goes through SetValue, which clamps the value,
''' recomputes the handle geometry with CalcTrackbar, repaints the old and new handle area and
''' raises ValueChanged. Input handlers raise Scroll only when SetValue reports a real change, so
''' listeners get ValueChanged first and then Scroll. OnPaint calls CalcTrackbar again before
''' drawing, so the layout fields always match the current size, orientation and tick style. The
''' layout fields are shared by painting and hit-testing: m_HandleRect, m_HotRect, the tick
''' positions and the step. A drag works through three handlers: MouseDown records where the press
''' started, MouseMove reads that record, and MouseUp clears it.
''' </summary>
<System.ComponentModel.DefaultEvent("Scroll")> Public Class TrackBar

    ''' <summary>
    ''' Range and step defaults; they match the DefaultValue attributes on the properties below, so
    ''' the designer leaves them out of generated code.
    ''' </summary>
    Dim m_LargeChange As Integer = 5
    Dim m_Maximum As Integer = 10
    Dim m_Minimum As Integer = 0
    Dim m_SmallChange As Integer = 1
    Dim m_TickFrequency As Integer = 1
    Dim m_Orientation As System.Windows.Forms.Orientation = Orientation.Horizontal
    Dim m_Tickstyle As System.Windows.Forms.TickStyle = TickStyle.BottomRight
    Dim m_Value As Integer = 0
    ''' <summary>
    ''' True while the pointer hovers over the handle; OnPaint uses it to pick the highlighted
    ''' handle image.
    ''' </summary>
    Dim m_IsActive As Boolean
    ''' <summary>
    ''' Handle bounds from the latest CalcTrackbar call, in client pixels; used for drawing, hover
    ''' tests and partial invalidation.
    ''' </summary>
    Dim m_HandleRect As Rectangle
    ''' <summary>
    ''' Clickable strip along the track, half a handle wider than the tick range at each end;
    ''' MouseDown ignores clicks outside it.
    ''' </summary>
    Dim m_HotRect As Rectangle
    ''' <summary>
    ''' m_IsMouseDown suppresses the hover image while the left button is held;
    ''' m_IsMouseDownOnHandle makes MouseMove drag instead of hover-test.
    ''' </summary>
    Dim m_IsMouseDown As Boolean
    Dim m_IsMouseDownOnHandle As Boolean
    ''' <summary>
    ''' Pointer position and Value at the moment the handle was pressed; a drag measures its offset
    ''' from these, so grabbing the handle off-centre does not make it jump.
    ''' </summary>
    Dim m_MouseDownX As Integer
    Dim m_MouseDownY As Integer
    Dim m_MouseDownValue As Integer
    ''' <summary>
    ''' Layout cache written only by CalcTrackbar: first and last tick pixel, track length in
    ''' pixels, count of values, and pixels per value.
    ''' </summary>
    Dim m_TickStart As Integer
    Dim m_TickEnd As Integer
    Dim m_TickWidth As Integer
    Dim m_ValueWidth As Integer
    Dim m_TickStep As Double
    Dim m_HandlePos As Integer

    ''' <summary>
    ''' Raised only for user input (drag, click on the track, keys, wheel), and always after
    ''' ValueChanged.
    ''' </summary>
    Public Event Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised by SetValue for any change made through Value or user input, but not when a Minimum
    ''' or Maximum change clamps the value.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    ''' <summary>
    ''' The transparent-background style must be enabled before BackColor is set to Transparent,
    ''' because WinForms rejects a transparent BackColor on controls without that style.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub

#Region " Designer properties "

    ''' <summary>
    ''' Stored without checks or a repaint; PageUp/PageDown and clicks on the track beside the
    ''' handle move Value by this amount.
    ''' </summary>
    <System.ComponentModel.DefaultValue(5)> Public Property LargeChange() As Integer
        Get
            Return m_LargeChange
        End Get
        Set(ByVal Value As Integer)
            m_LargeChange = Value
        End Set
    End Property


    ''' <summary>
    ''' Keeps Minimum &lt;= Maximum and Minimum &lt;= Value &lt;= Maximum by pulling the other
    ''' fields down. For example, with Minimum 0, Maximum 10 and Value 8, setting 5 leaves Value 5.
    ''' The fields are written directly, so no ValueChanged event is raised for the clamp.
    ''' </summary>
    <System.ComponentModel.DefaultValue(10), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
Public Property Maximum() As Integer
        Get
            Return m_Maximum
        End Get
        Set(ByVal Value As Integer)
            m_Maximum = Value
            ' Lowering Maximum below Minimum drags Minimum down with it, giving an empty range
            ' with a single value.
            If m_Minimum > m_Maximum Then
                m_Minimum = m_Maximum
            End If
            If m_Value > m_Maximum Then
                m_Value = m_Maximum
            End If
            ' Refresh repaints right away, and OnPaint recomputes the handle for the new range.
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Mirror of Maximum: raising Minimum pushes Maximum and Value up to it, again without raising
    ''' ValueChanged.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property Minimum() As Integer
        Get
            Return m_Minimum
        End Get
        Set(ByVal Value As Integer)
            m_Minimum = Value
            If m_Maximum < m_Minimum Then
                m_Maximum = m_Minimum
            End If
            If m_Value < m_Minimum Then
                m_Value = m_Minimum
            End If
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hides the base Size by name, so it runs only when the size is set through a TrackBar
    ''' reference. It pins the cross-axis dimension to 45 pixels: setting 300x80 while horizontal
    ''' gives 300x45.
    ''' </summary>
    Public Overloads Property Size() As System.Drawing.Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal Value As System.Drawing.Size)

            ' Change the height or width of the control depending on the
            ' orientation. Make sure that we set the secondary dimension
            ' of the control to a fixed value.
            If m_Orientation = Orientation.Horizontal Then
                ' 45 is the fixed thickness that the drawing offsets in OnPaint assume for the
                ' track, the ticks and the handle.
                If Value.Height <> 45 Then
                    MyBase.Size = New Size(Value.Width, 45)
                Else
                    MyBase.Size = Value
                End If
            Else
                If Value.Width <> 45 Then
                    MyBase.Size = New Size(45, Value.Height)
                Else
                    MyBase.Size = Value
                End If
            End If

            ' Redraw the control.
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Stored without checks; arrow keys and each 120-unit wheel notch move Value by this amount.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1)> Public Property SmallChange() As Integer
        Get
            Return m_SmallChange
        End Get
        Set(ByVal Value As Integer)
            m_SmallChange = Value
        End Set
    End Property


    ''' <summary>
    ''' Each tick loop in OnPaint steps its value index by this number, so 2 marks every second
    ''' value; the two end ticks are drawn whatever it is.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1)> Public Property TickFrequency() As Integer
        Get
            Return m_TickFrequency
        End Get
        Set(ByVal Value As Integer)
            m_TickFrequency = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Switching orientation swaps width and height so the long side stays long. For example, a
    ''' horizontal 200x45 bar becomes 45x200.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.Orientation), "Horizontal"), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
Public Property Orientation() As System.Windows.Forms.Orientation
        Get
            Return m_Orientation
        End Get
        Set(ByVal Value As System.Windows.Forms.Orientation)

            ' Don't do anything if the user haven't changed the 
            ' state.
            If m_Orientation = Orientation.Horizontal And Value = Orientation.Horizontal Then Exit Property
            ' The new orientation has to be stored before the swap below, because the Size setter
            ' reads m_Orientation to decide which side to pin to 45.
            If m_Orientation = Orientation.Vertical And Value = Orientation.Vertical Then Exit Property

            ' Set orientation
            m_Orientation = Value

            ' Swap width and height
            Me.Size = New Size(Me.Size.Height, Me.Size.Width)

            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Chooses which side(s) get ticks; CalcTrackbar and OnPaint use it to move the track, the
    ''' ticks and the handle across the bar's thickness.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.TickStyle), "BottomRight")> _
    Public Property TickStyle() As System.Windows.Forms.TickStyle
        Get
            Return m_Tickstyle
        End Get
        Set(ByVal Value As System.Windows.Forms.TickStyle)
            m_Tickstyle = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Setting Value in code raises ValueChanged when it changes, never Scroll; out-of-range values
    ''' are clamped rather than rejected.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal Value As Integer)
            SetValue(Value)
        End Set
    End Property

    ''' <summary>
    ''' Single entry point for changing the value. It returns True only if the clamped value differs
    ''' from the old one, and callers use that to decide whether to raise Scroll. For example, with
    ''' range 0..10 and Value 10, SetValue(15) clamps to 10, returns False, and raises no event and
    ''' no repaint.
    ''' </summary>
    Private Function SetValue(ByVal Value As Integer) As Boolean
        Dim OrigVal As Integer = m_Value
        ' The old handle rectangle is captured before CalcTrackbar overwrites it, so the repaint
        ' region can cover both positions.
        Dim OrigRect As Rectangle = m_HandleRect

        ' Make sure that the new value is within the range.
        If Value < m_Minimum Then
            ' Clamping here means callers can pass raw sums such as Value minus LargeChange
            ' without checking the range themselves.
            m_Value = m_Minimum
        ElseIf Value > m_Maximum Then
            m_Value = m_Maximum
        Else
            m_Value = Value
        End If

        ' An unchanged value exits early, so a key press or click at a range end causes no repaint
        ' and no events.
        If m_Value = OrigVal Then

            ' Nothing has been changed
            Return False
        Else

            ' Calc pos of handle
            CalcTrackbar()

            ' Find the area to invalidate
            Dim left As Integer = Math.Min(OrigRect.Left, m_HandleRect.Left)
            ' Bounding box of the old and new handle rectangles. For example, handles at x=60 and
            ' x=77 (11 wide, top 2, 21 high) give Rectangle(60, 2, 28, 21), which is cheaper than
            ' invalidating the whole control.
            Dim right As Integer = Math.Max(OrigRect.Right, m_HandleRect.Right)
            Dim top As Integer = Math.Min(OrigRect.Top, m_HandleRect.Top)
            Dim bottom As Integer = Math.Max(OrigRect.Bottom, m_HandleRect.Bottom)
            Dim Width As Integer = right - left
            Dim Height As Integer = bottom - top

            ' Invalidate old and new location.
            Me.Invalidate(New Rectangle(left, top, Width, Height))

            ' Raise a value changed event
            RaiseEvent ValueChanged(Me, New EventArgs)

            ' A new value has been set
            Return True
        End If
    End Function

    ''' <summary>
    ''' Marks the arrow keys as input keys so they reach KeyDown, instead of being used to move
    ''' focus to another control.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal Key As System.Windows.Forms.Keys) As Boolean
        Select Case Key
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                Return True
            Case Else
                Return MyBase.IsInputKey(Key)
        End Select
    End Function

#End Region

#Region "Paint routines"

    ''' <summary>
    ''' Draws the track from a left cap, a 1-pixel-wide strip stretched over the length and a right
    ''' cap. Grey tick marks go on the sides chosen by TickStyle, and the handle image depends on
    ''' the enabled, hover and pressed state. The vertical branch mirrors the horizontal one with x
    ''' and y swapped.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' This procedure draw the control.
        Dim ia As Imaging.ImageAttributes
        Dim pn As Pen
        Dim transcol1 As System.Drawing.Color
        Dim transcol2 As System.Drawing.Color
        Dim x, y As Integer

        ' This part is required to have the handle dragging working
        ia = New Imaging.ImageAttributes
        ' Colour of the tick marks.
        pn = New Pen(Color.FromArgb(161, 161, 146))
        transcol1 = Color.FromArgb(255, 0, 0)
        transcol2 = Color.FromArgb(255, 0, 0)
        ' With low and high keys set to the same pure red, only pixels of exactly that colour
        ' become transparent in the images drawn with ia, letting the handle's corners show the
        ' background.
        ia.SetColorKey(transcol1, transcol2, System.Drawing.Imaging.ColorAdjustType.Default)

        ' Update control
        CalcTrackbar()

        ' Draw the track bar.
        If m_Orientation = Orientation.Horizontal Then
            ' The track's y offset follows TickStyle: 10 with ticks below or none, 20 with ticks
            ' above, and 19 with ticks on both sides, leaving room for the 4-pixel tick rows.
            Select Case (m_Tickstyle)
                Case TickStyle.None
                    e.Graphics.DrawImage(picBarLeftXP.Image, 8, 10)
                    ' Only the 1x4 source strip of the bar image is stretched over Width-20
                    ' pixels, so the bar scales to any width without distorting its ends.
                    e.Graphics.DrawImage(picBarHorzXP.Image, New Rectangle(10, 10, Me.Width - 20, 4), 0, 0, 1, 4, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarRightXP.Image, Me.Width - 10, 10)

                    ' Draw handle
                    If Me.Enabled Then
                        ' The highlighted image shows only while hovering with the button up;
                        ' pressing the handle switches back to the normal image.
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleDownActiveXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleDownXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleDownDisabledXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                    End If

                Case TickStyle.TopLeft
                    e.Graphics.DrawImage(picBarLeftXP.Image, 8, 20)
                    e.Graphics.DrawImage(picBarHorzXP.Image, New Rectangle(10, 20, Me.Width - 20, 4), 0, 0, 1, 4, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarRightXP.Image, Me.Width - 10, 20)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, m_TickStart, 5, m_TickStart, 8)
                    ' Intermediate ticks sit at m_TickStart plus index times pixels per value. For
                    ' example, at width 200 with range 0..10 the step is 17.3, giving ticks at 13,
                    ' 30, 48 and so on. The loop stops at index ValueWidth-2, and the last tick at
                    ' m_TickEnd (186) is drawn by the longer line after it.
                    For x = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, m_TickStart + CInt(x * m_TickStep), 6, m_TickStart + CInt(x * m_TickStep), 8)
                    Next
                    ' The first and last ticks run one pixel longer (y 5..8) than the inner ticks
                    ' (6..8), which marks the ends of the range.
                    e.Graphics.DrawLine(pn, m_TickEnd, 5, m_TickEnd, 8)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleUpActiveXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleUpXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleUpDisabledXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                    End If

                Case TickStyle.BottomRight
                    e.Graphics.DrawImage(picBarLeftXP.Image, 8, 10)
                    e.Graphics.DrawImage(picBarHorzXP.Image, New Rectangle(10, 10, Me.Width - 20, 4), 0, 0, 1, 4, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarRightXP.Image, Me.Width - 10, 10)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, m_TickStart, 25, m_TickStart, 28)
                    For x = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, m_TickStart + CInt(x * m_TickStep), 25, m_TickStart + CInt(x * m_TickStep), 27)
                    Next
                    e.Graphics.DrawLine(pn, m_TickEnd, 25, m_TickEnd, 28)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleDownActiveXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleDownXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleDownDisabledXP.Image, m_HandleRect, 0, 0, 11, 21, GraphicsUnit.Pixel, ia)
                    End If

                ' With ticks on both sides the handle image is 22 pixels high instead of 21,
                ' matching the handle rectangle that CalcTrackbar builds for this style.
                Case TickStyle.Both
                    e.Graphics.DrawImage(picBarLeftXP.Image, 8, 19)
                    e.Graphics.DrawImage(picBarHorzXP.Image, New Rectangle(10, 19, Me.Width - 20, 4), 0, 0, 1, 4, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarRightXP.Image, Me.Width - 10, 19)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, m_TickStart, 5, m_TickStart, 8)
                    e.Graphics.DrawLine(pn, m_TickStart, 33, m_TickStart, 36)
                    For x = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, m_TickStart + CInt(x * m_TickStep), 6, m_TickStart + CInt(x * m_TickStep), 8)
                        e.Graphics.DrawLine(pn, m_TickStart + CInt(x * m_TickStep), 33, m_TickStart + CInt(x * m_TickStep), 35)
                    Next
                    e.Graphics.DrawLine(pn, m_TickEnd, 5, m_TickEnd, 8)
                    e.Graphics.DrawLine(pn, m_TickEnd, 33, m_TickEnd, 36)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleHorzActiveXP.Image, m_HandleRect, 0, 0, 11, 22, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleHorzXP.Image, m_HandleRect, 0, 0, 11, 22, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleHorzDisabledXP.Image, m_HandleRect, 0, 0, 11, 22, GraphicsUnit.Pixel, ia)
                    End If
            End Select
        Else
            ' Vertical layout: the same geometry with x and y exchanged. Ticks run down from
            ' m_TickStart at the top, so Minimum is at the top.
            Select Case (m_Tickstyle)
                Case TickStyle.None
                    e.Graphics.DrawImage(picBarTopXP.Image, 10, 8)
                    e.Graphics.DrawImage(picBarVertXP.Image, New Rectangle(10, 10, 4, Me.Height - 20), 0, 0, 4, 1, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarBottomXP.Image, 10, Me.Height - 10)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleRightActiveXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleRightXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleRightDisabledXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                    End If

                Case TickStyle.TopLeft
                    e.Graphics.DrawImage(picBarTopXP.Image, 20, 8)
                    e.Graphics.DrawImage(picBarVertXP.Image, New Rectangle(20, 10, 4, Me.Height - 20), 0, 0, 4, 1, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarBottomXP.Image, 20, Me.Height - 10)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, 5, m_TickStart, 8, m_TickStart)
                    ' Same tick spacing as the horizontal case; the loop variable is a value
                    ' index, not a pixel row.
                    For y = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, 6, m_TickStart + CInt(y * m_TickStep), 8, m_TickStart + CInt(y * m_TickStep))
                    Next
                    e.Graphics.DrawLine(pn, 5, m_TickEnd, 8, m_TickEnd)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleLeftActiveXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleLeftXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleLeftDisabledXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                    End If

                Case TickStyle.BottomRight
                    e.Graphics.DrawImage(picBarTopXP.Image, 10, 8)
                    e.Graphics.DrawImage(picBarVertXP.Image, New Rectangle(10, 10, 4, Me.Height - 20), 0, 0, 4, 1, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarBottomXP.Image, 10, Me.Height - 10)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, 25, m_TickStart, 28, m_TickStart)
                    For y = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, 25, m_TickStart + CInt(y * m_TickStep), 27, m_TickStart + CInt(y * m_TickStep))
                    Next
                    e.Graphics.DrawLine(pn, 25, m_TickEnd, 28, m_TickEnd)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleRightActiveXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleRightXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleRightDisabledXP.Image, m_HandleRect, 0, 0, 21, 11, GraphicsUnit.Pixel, ia)
                    End If

                Case TickStyle.Both
                    e.Graphics.DrawImage(picBarTopXP.Image, 19, 8)
                    e.Graphics.DrawImage(picBarVertXP.Image, New Rectangle(19, 10, 4, Me.Height - 20), 0, 0, 4, 1, GraphicsUnit.Pixel, ia)
                    e.Graphics.DrawImage(picBarBottomXP.Image, 19, Me.Height - 10)

                    ' Draw ticks.
                    e.Graphics.DrawLine(pn, 5, m_TickStart, 8, m_TickStart)
                    e.Graphics.DrawLine(pn, 33, m_TickStart, 36, m_TickStart)
                    For y = 0 To m_ValueWidth - 2 Step m_TickFrequency
                        e.Graphics.DrawLine(pn, 6, m_TickStart + CInt(y * m_TickStep), 8, m_TickStart + CInt(y * m_TickStep))
                        e.Graphics.DrawLine(pn, 33, m_TickStart + CInt(y * m_TickStep), 35, m_TickStart + CInt(y * m_TickStep))
                    Next
                    e.Graphics.DrawLine(pn, 5, m_TickEnd, 8, m_TickEnd)
                    e.Graphics.DrawLine(pn, 33, m_TickEnd, 36, m_TickEnd)

                    ' Draw handle
                    If Me.Enabled Then
                        If m_IsActive And Not m_IsMouseDown Then
                            e.Graphics.DrawImage(picHandleVertActiveXP.Image, m_HandleRect, 0, 0, 22, 11, GraphicsUnit.Pixel, ia)
                        Else
                            e.Graphics.DrawImage(picHandleVertXP.Image, m_HandleRect, 0, 0, 22, 11, GraphicsUnit.Pixel, ia)
                        End If
                    Else
                        e.Graphics.DrawImage(picHandleVertDisabledXP.Image, m_HandleRect, 0, 0, 22, 11, GraphicsUnit.Pixel, ia)
                    End If
            End Select
        End If

        ' The pen and image attributes are created on every paint, so both are released here once
        ' drawing is done.
        pn.Dispose()
        ia.Dispose()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' While the handle is held, this converts the pointer's offset from the press point into a
    ''' value offset. Otherwise it tracks hover over the handle and invalidates only the handle when
    ''' that state flips.
    ''' </summary>
    Private Sub TrackBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' 13 is the same first-tick offset that CalcTrackbar stores in m_TickStart; the geometry
        ' is recomputed from the current size instead of read from the cached fields.
        Dim TickHeight As Integer = 13
        Dim TickEnd As Integer
        Dim TickWidth As Integer
        Dim ValueWidth As Integer
        Dim TickStep As Double

        If m_IsMouseDownOnHandle Then

            ' Calc positions.
            ' Get widths
            If m_Orientation = Orientation.Horizontal Then
                TickEnd = Me.Width - 14
            Else
                TickEnd = Me.Height - 14
            End If
            TickWidth = TickEnd - TickHeight + 1
            ValueWidth = (Me.m_Maximum - Me.m_Minimum) + 1
            ' Pixels per value. For example, at width 200 and range 0..10: TickEnd 186, TickWidth
            ' 174, and step 173/10 = 17.3.
            TickStep = (TickWidth - 1) / (ValueWidth - 1)

            ' Calculate the new possible new values.
            If m_Orientation = Orientation.Horizontal Then
                ' For example, pressed at value 3 and dragged 40 px right: 40/17.3 = 2.31, which
                ' CInt rounds to 2, so SetValue(5). Dragging past either end is clamped by
                ' SetValue.
                If SetValue(m_MouseDownValue + CInt((e.X - m_MouseDownX) / TickStep)) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Else
                If SetValue(m_MouseDownValue + CInt((e.Y - m_MouseDownY) / TickStep)) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            End If
        Else
            ' The hover area runs from the handle's Left/Top to Right-2/Bottom-2, inclusive; leave
            ' and enter use exact opposite tests, so the state flips on a single pixel boundary.
            If m_IsActive Then
                If e.X < m_HandleRect.Left OrElse e.Y < m_HandleRect.Top OrElse _
                    e.X > m_HandleRect.Right - 2 OrElse e.Y > m_HandleRect.Bottom - 2 Then
                    m_IsActive = False
                    Me.Invalidate(m_HandleRect)
                End If
            Else
                If e.X >= m_HandleRect.Left AndAlso e.Y >= m_HandleRect.Top AndAlso _
                    e.X <= m_HandleRect.Right - 2 AndAlso e.Y <= m_HandleRect.Bottom - 2 Then
                    m_IsActive = True
                    Me.Invalidate(m_HandleRect)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Home and End jump to the range ends. PageUp and PageDown move by LargeChange, and the arrow
    ''' keys move by SmallChange. Up and Left both lower the value, matching the drawing, where
    ''' Minimum sits at the left or top.
    ''' </summary>
    Private Sub TrackBar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Every key is marked handled up front, and only keys not listed below are handed back via
        ' Case Else.
        e.Handled = True

        Select Case e.KeyCode
            Case Keys.Home
                If SetValue(m_Minimum) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.End
                If SetValue(m_Maximum) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            ' A page step past either end is clamped by SetValue. For example, Value 2 with
            ' LargeChange 5 goes to Minimum 0.
            Case Keys.PageUp
                If SetValue(m_Value - Me.LargeChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.PageDown
                If SetValue(m_Value + Me.LargeChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.Left
                If SetValue(m_Value - Me.SmallChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.Right
                If SetValue(m_Value + Me.SmallChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.Up
                If SetValue(m_Value - Me.SmallChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Keys.Down
                If SetValue(m_Value + Me.SmallChange) Then
                    RaiseEvent Scroll(Me, New EventArgs)
                End If
            Case Else
                e.Handled = False
        End Select

    End Sub

    ''' <summary>
    ''' Left button only. A click inside the hot strip but beside the handle pages by LargeChange
    ''' towards the click, one step per press. A click on the handle starts a drag.
    ''' </summary>
    Private Sub TrackBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Set for any left press, even outside the hot strip, so the hover image stays off
            ' until the button is released.
            m_IsMouseDown = True
            m_IsMouseDownOnHandle = False

            ' Same inclusive hit test as the hover check, right and bottom edges pulled in by 2
            ' pixels.
            If e.X >= m_HotRect.Left AndAlso e.Y >= m_HotRect.Top AndAlso e.X <= m_HotRect.Right - 2 AndAlso e.Y <= m_HotRect.Bottom - 2 Then
                If m_Orientation = Orientation.Horizontal Then
                    ' Clicking left of the handle (or above it, when vertical) lowers the value,
                    ' clicking beyond it raises it; the area in between counts as the handle.
                    If e.X < m_HandleRect.Left Then
                        If SetValue(m_Value - Me.LargeChange) Then
                            RaiseEvent Scroll(Me, New EventArgs)
                        End If
                    ElseIf e.X > m_HandleRect.Right - 1 Then
                        If SetValue(m_Value + Me.LargeChange) Then
                            RaiseEvent Scroll(Me, New EventArgs)
                        End If
                    Else
                        ' Pressed anywhere on the handle.
                        m_IsMouseDownOnHandle = True
                        ' Drag start data read by MouseMove; Y is stored in horizontal mode and X
                        ' in vertical mode, although each mode uses only one of them.
                        m_MouseDownX = e.X
                        m_MouseDownY = e.Y
                        m_MouseDownValue = m_Value
                        Me.Invalidate(m_HandleRect)
                    End If
                Else
                    If e.Y < m_HandleRect.Top Then
                        If SetValue(m_Value - Me.LargeChange) Then
                            RaiseEvent Scroll(Me, New EventArgs)
                        End If
                    ElseIf e.Y > m_HandleRect.Bottom - 1 Then
                        If SetValue(m_Value + Me.LargeChange) Then
                            RaiseEvent Scroll(Me, New EventArgs)
                        End If
                    Else
                        ' Pressed anywhere on the handle.
                        m_IsMouseDownOnHandle = True
                        m_MouseDownX = e.X
                        m_MouseDownY = e.Y
                        m_MouseDownValue = m_Value
                        Me.Invalidate(m_HandleRect)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends any drag and redraws the handle so it can show the hover image again.
    ''' </summary>
    Private Sub TrackBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = MouseButtons.Left Then
            m_IsMouseDown = False
            m_IsMouseDownOnHandle = False
            Me.Invalidate(m_HandleRect)
        End If
    End Sub

    ''' <summary>
    ''' Each 120-unit wheel notch moves by SmallChange, and rolling away from the user (positive
    ''' Delta) lowers the value. For example, Delta 240 with SmallChange 1 subtracts 2. Partial
    ''' notches are rounded by CInt, half-way cases to the even number.
    ''' </summary>
    Private Sub TrackBar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If SetValue(CInt(m_Value - e.Delta * m_SmallChange / 120)) Then
            RaiseEvent Scroll(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Clears the hover highlight when the pointer leaves, since MouseMove stops firing outside the
    ''' control.
    ''' </summary>
    Private Sub TrackBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        m_IsActive = False
        Me.Invalidate(m_HandleRect)
    End Sub

#End Region

#Region "private functions"

    ''' <summary>
    ''' Derives every layout field from size, orientation, tick style, range and value. Both
    ''' SetValue and OnPaint call it, and the mouse handlers read its results. The tick range is
    ''' pixels 13 through length-14, so it leaves room for half a handle at each end.
    ''' </summary>
    Private Sub CalcTrackbar()
        ' Calculate start and end ticks on the trackbar based on the size of 
        ' the control.
        m_TickStart = 13 ' Must match the widht and height of the handle

        ' Get width of the control
        If m_Orientation = Orientation.Horizontal Then
            ' For example, at width 200: TickEnd 186, TickWidth 174.
            m_TickEnd = Me.Width - 14
        Else
            m_TickEnd = Me.Height - 14
        End If

        ' Based on the start and end ticks, calculate the width of the
        ' track bar and the width of the possible values.
        m_TickWidth = m_TickEnd - m_TickStart + 1
        ' ValueWidth counts the possible values. For example, range 0..10 gives 11 values, 10 gaps
        ' and a step of 173/10 = 17.3 pixels.
        m_ValueWidth = (Me.m_Maximum - Me.m_Minimum) + 1
        ' A one-value range (Minimum = Maximum) gets step 0, which puts the handle at the first
        ' tick instead of dividing by zero. The handle position that follows is the tick for the
        ' current value minus 5, centring the 11-pixel handle on it. For example, value 3 gives 13
        ' + CInt(51.9) - 5 = 60.
        If m_ValueWidth > 1 Then
            m_TickStep = (m_TickWidth - 1) / (m_ValueWidth - 1)
        Else
            m_TickStep = 0
        End If

        ' Based on the current value, calculate the position of the handle
        m_HandlePos = m_TickStart + CInt((m_Value - Me.m_Minimum) * m_TickStep) - 5

        ' Calc handle position
        If m_Orientation = Orientation.Horizontal Then

            ' Calculate the track bar rectangle that enables the user to 
            ' drag the handle.
            m_HotRect = New Rectangle(CInt(m_TickStart - (m_HandleRect.Width / 2)), _
                m_HandleRect.Top, m_TickWidth - 1 + m_HandleRect.Width, m_HandleRect.Height)

            ' The hot strip above is built from m_HandleRect as it stood before this call, so its
            ' cross-axis position and size follow the previous handle. The handle sits at y 2 when
            ' the track is at 10, and at y 10 when ticks above push the track down.
            Select Case (m_Tickstyle)
                Case TickStyle.None
                    m_HandleRect = New Rectangle(m_HandlePos, 2, 11, 21)
                Case TickStyle.TopLeft
                    m_HandleRect = New Rectangle(m_HandlePos, 10, 11, 21)
                Case TickStyle.BottomRight
                    m_HandleRect = New Rectangle(m_HandlePos, 2, 11, 21)
                Case TickStyle.Both
                    m_HandleRect = New Rectangle(m_HandlePos, 10, 11, 22)
            End Select
        Else

            ' Calculate the track bar rectangle that enables the user to 
            ' drag the handle.
            m_HotRect = New Rectangle(m_HandleRect.Left, CInt(m_TickStart - (m_HandleRect.Height / 2)), _
                m_HandleRect.Width, m_TickWidth - 1 + m_HandleRect.Height)

            ' Vertical handles use the same offsets with the axes swapped; the 22-pixel width for
            ' both-sided ticks matches the image size used in OnPaint.
            Select Case (m_Tickstyle)
                Case TickStyle.None
                    m_HandleRect = New Rectangle(2, m_HandlePos, 21, 11)
                Case TickStyle.TopLeft
                    m_HandleRect = New Rectangle(10, m_HandlePos, 21, 11)
                Case TickStyle.BottomRight
                    m_HandleRect = New Rectangle(2, m_HandlePos, 21, 11)
                Case TickStyle.Both
                    m_HandleRect = New Rectangle(10, m_HandlePos, 22, 11)
            End Select
        End If
    End Sub


#End Region

End Class
