' Builds the balloon's WPF content in code and turns the user's actions into events for the host:
' button clicks, Ctrl+Tab keys and text changes. The host fills in the text, author, time stamp
' and colour, and gives the size limits. After each text change the host is told to re-measure,
' and GetInnerWidth and GetInnerHeight measure the border against the preferred maximum and then
' clamp the result. A flag set around text written by code keeps IsAnnotationModified for the
' user's own edits only.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Namespace Controls.WPF

    ''' <summary>
    ''' The inner box of the annotation balloon (hosted by AnnotationBalloon in an ElementHost): the
    ''' note's text, which the user edits, its author and time stamp, and the save and close buttons.
    ''' Ctrl+Tab moves to the next note, Ctrl+Shift+Tab to the previous one.
    ''' </summary>
    Public Class NotifyBalloon
        Inherits UserControl

        Private ReadOnly m_Border As New Border With {.CornerRadius = New CornerRadius(5), .Padding = New Thickness(4)}
        Private ReadOnly m_Text As New TextBox With {.AcceptsReturn = True, .TextWrapping = TextWrapping.Wrap, .BorderThickness = New Thickness(0), .Background = Brushes.Transparent}
        Private ReadOnly m_Author As New TextBlock With {.FontWeight = FontWeights.Bold}
        Private ReadOnly m_TimeStamp As New TextBlock
        ''' <summary>
        ''' Starts at zero and only takes effect once the host calls SetPreferredMinSize.
        ''' </summary>
        Private m_PreferredMinSize As Size
        ''' <summary>
        ''' Infinite by default, so Measure lays the content out without bounds until the host sets
        ''' a maximum.
        ''' </summary>
        Private m_PreferredMaxSize As New Size(Double.PositiveInfinity, Double.PositiveInfinity)
        ''' <summary>
        ''' True only while the AnnotationText setter is writing the text.
        ''' </summary>
        Private m_bSettingText As Boolean

        Public ReadOnly btnSave As New Button With {.Margin = New Thickness(0, 0, 4, 0), .MinWidth = 60}
        Public ReadOnly btnClose2 As New Button With {.MinWidth = 60}

        Public Event AnnotationSaved As EventHandler(Of EventArgs)
        Public Event AnnotationClosed As EventHandler(Of EventArgs)
        Public Event MoveToNext As EventHandler(Of EventArgs)
        Public Event MoveToPrevious As EventHandler(Of EventArgs)
        ''' <summary>The room the text needs has changed (see GetInnerWidth, GetInnerHeight).</summary>
        Public Event InnerSizeChanged As EventHandler(Of EventArgs)

        Public Sub New()
            Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
            buttons.Children.Add(btnSave)
            buttons.Children.Add(btnClose2)
            Dim layout As New DockPanel
            DockPanel.SetDock(m_Author, Dock.Top)
            DockPanel.SetDock(m_TimeStamp, Dock.Top)
            DockPanel.SetDock(buttons, Dock.Bottom)
            layout.Children.Add(m_Author)
            layout.Children.Add(m_TimeStamp)
            layout.Children.Add(buttons)
            ' Added last so that the DockPanel's last child, which it fills by default, gives the
            ' text box all the room the other parts leave.
            layout.Children.Add(m_Text)
            m_Border.Child = layout
            Content = m_Border

            AddHandler btnSave.Click, Sub(sender, e) RaiseEvent AnnotationSaved(Me, EventArgs.Empty)
            AddHandler btnClose2.Click, Sub(sender, e) RaiseEvent AnnotationClosed(Me, EventArgs.Empty)
            AddHandler m_Text.TextChanged, AddressOf Text_Changed
            AddHandler m_Text.PreviewKeyDown, AddressOf Text_PreviewKeyDown
        End Sub

        ''' <summary>True once the user has changed the text since it was last set, saved or closed.</summary>
        Public Property IsAnnotationModified As Boolean

        Public Property AnnotationText As String
            Get
                Return m_Text.Text
            End Get
            Set(value As String)
                ' TextChanged fires during the assignment itself, so the flag must already be set
                ' to keep Text_Changed from marking the text as modified.
                m_bSettingText = True
                m_Text.Text = value
                m_bSettingText = False
                IsAnnotationModified = False
            End Set
        End Property

        Public Property AnnotationAuthor As String
            Get
                Return m_Author.Text
            End Get
            Set(value As String)
                m_Author.Text = value
            End Set
        End Property

        Public Property AnnotationTimeStamp As String
            Get
                Return m_TimeStamp.Text
            End Get
            Set(value As String)
                m_TimeStamp.Text = value
            End Set
        End Property

        Public Sub SetColor(color As Color)
            m_Border.Background = New SolidColorBrush(color)
        End Sub

        Public Sub SetPreferredMinSize(size As Size)
            m_PreferredMinSize = size
        End Sub

        Public Sub SetPreferredMaxSize(size As Size)
            m_PreferredMaxSize = size
        End Sub

        ''' <summary>The width the box needs for its content, within the preferred minimum and maximum.</summary>
        Public Function GetInnerWidth() As Integer
            ' Applies the minimum first, then the maximum. With a minimum of 200 and a maximum of
            ' 400, a measured 150 gives 200 and a measured 500 gives 400. If the minimum were
            ' larger than the maximum, the maximum would win.
            Return CInt(Math.Min(Math.Max(Measure().Width, m_PreferredMinSize.Width), m_PreferredMaxSize.Width))
        End Function

        Public Function GetInnerHeight() As Integer
            Return CInt(Math.Min(Math.Max(Measure().Height, m_PreferredMinSize.Height), m_PreferredMaxSize.Height))
        End Function

        Private Function Measure() As Size
            ' A finite maximum width makes the wrapping text break into more lines, so the desired
            ' height grows while the width stays within the maximum.
            m_Border.Measure(m_PreferredMaxSize)
            Return m_Border.DesiredSize
        End Function

        ''' <summary>Moves the keyboard focus to the text, at its end.</summary>
        Public Function SetFocus() As Boolean
            ' Puts the caret at the end before focusing, so typing continues the existing note.
            ' The result tells whether WPF accepted the focus.
            m_Text.CaretIndex = m_Text.Text.Length
            Return m_Text.Focus()
        End Function

        Private Sub Text_Changed(sender As Object, e As TextChangedEventArgs)
            ' The size event is raised for text set by code too, so the host also resizes after
            ' AnnotationText is assigned.
            If Not m_bSettingText Then IsAnnotationModified = True
            RaiseEvent InnerSizeChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub Text_PreviewKeyDown(sender As Object, e As KeyEventArgs)
            ' Any extra modifier keys are allowed as long as Ctrl is down. Handling the key stops
            ' it from going on to the text box or to focus navigation.
            If e.Key = Key.Tab AndAlso (Keyboard.Modifiers And ModifierKeys.Control) <> 0 Then
                e.Handled = True
                If (Keyboard.Modifiers And ModifierKeys.Shift) <> 0 Then
                    RaiseEvent MoveToPrevious(Me, EventArgs.Empty)
                Else
                    RaiseEvent MoveToNext(Me, EventArgs.Empty)
                End If
            End If
        End Sub

    End Class

End Namespace
