Imports Galtarix.Annotations.Controls.WPF.NotifyBalloon
Imports Galtarix.Annotations.Controls.WPF

Namespace Controls
''' <summary>
''' WinForms shell around the WPF NotifyBalloon. Its visible shape, a rounded box around
''' ElementHost1 plus a triangular pointer, is set as the control's Region when painting.
''' </summary>
Public Class AnnotationBalloon

#Region "Consts"

    ''' <summary>
    ''' size difference btween baloon and inner box
    ''' </summary>
    ''' <remarks></remarks>
    Private Const c_SizeDifference As Integer = 2

#End Region

#Region "Members"

    ''' <summary>
    ''' Defines the position of the pointer
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum PointerPositions As Integer
        ''' <summary>
        ''' Names the corner where the pointer tip is drawn. ShowBaloonToolTip puts that corner on
        ''' the given point.
        ''' </summary>
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum

    ''' <summary>
    ''' Current position of the pointer
    ''' </summary>
    ''' <remarks></remarks>
    Private mPointer As PointerPositions

    ''' <summary>
    ''' Size of the annotation pointer
    ''' </summary>
    ''' <remarks></remarks>
    Private mPointerSize As Integer

    ''' <summary>
    ''' current maximum size
    ''' </summary>
    ''' <remarks></remarks>
    Private mMaxSize As Size

    ''' <summary>
    ''' current minium size
    ''' </summary>
    ''' <remarks></remarks>
    Private mMinSize As Size

    ''' <summary>
    ''' current x-position
    ''' </summary>
    ''' <remarks></remarks>
    Private mXPos As Integer

    ''' <summary>
    ''' current y-position
    ''' </summary>
    ''' <remarks></remarks>
    Private mYPos As Integer

    ''' <summary>
    ''' correspoinding text
    ''' </summary>
    ''' <remarks></remarks>
    Private mText As String

#End Region

#Region "Construction"

    ''' <summary>
    ''' The inner box is WPF. Where WPF is not installed (Mono), InitializeComponent cannot run: the
    ''' balloon then has no inner box and cannot be shown, while its owner goes on without it.
    ''' </summary>
    Public Sub New()
        AddHandler Me.Paint, AddressOf BaloonToolTip_Paint
        Try
            InitializeComponent()
            initInnerBox()
        Catch ex As System.IO.FileNotFoundException
        End Try
    End Sub

    Private Sub initInnerBox()
        Dim box As NotifyBalloon = DirectCast(NotifyBalloon1, NotifyBalloon)
        AddHandler box.AnnotationClosed, AddressOf NotifyBalloon1_AnnotationClosed
        AddHandler box.AnnotationSaved, AddressOf NotifyBalloon1_AnnotationSaved
        AddHandler box.MoveToPrevious, AddressOf MoveToPrevious
        AddHandler box.MoveToNext, AddressOf MoveToNext
        AddHandler box.InnerSizeChanged, AddressOf NotifyBalloonSizeChanged
    End Sub

#End Region

#Region "Events"

    Public Event AnnotationSaved As EventHandler(Of EventArgs)

    Public Event AnnotationClosed As EventHandler(Of EventArgs)

    Public Event UserMoveNext As EventHandler(Of EventArgs)

    Public Event UserMovePrevious As EventHandler(Of EventArgs)

    Public Event Resized As EventHandler(Of EventArgs)

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Draws the baloon with its pointer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaloonToolTip_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Dim graphics As System.Drawing.Graphics = e.Graphics
        Dim linearGradientBrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing

        ' set position and size of the pointer
        Dim pointStart As New Point()
        ' A strip as wide as the pointer and as tall as the control. The pointer triangle is drawn
        ' inside it.
        Dim sizePointer As New Size(mPointerSize, Me.Height)
        Dim path As New Drawing2D.GraphicsPath()
        Dim pointerPath As New Drawing2D.GraphicsPath()
        Dim pointStartGradient As Point
        Dim pointEndGradient As Point
        'workout the background
        Select Case mPointer
            Case PointerPositions.TopLeft
                ' The gradient spans 40 pixels from the top. A LinearGradientBrush tiles by
                ' default, so the gradient repeats down taller balloons. Top pointers fade from
                ' white, and bottom pointers fade towards white.
                pointStartGradient = New Point(0, 0)
                pointEndGradient = New Point(0, 40)
                linearGradientBrush = New Drawing2D.LinearGradientBrush(pointStartGradient, pointEndGradient, Color.White, Me.BackColor)
                pointStart.X = 0
                pointStart.Y = 0
            Case PointerPositions.BottomLeft
                pointStartGradient = New Point(0, 0)
                pointEndGradient = New Point(0, 40)
                linearGradientBrush = New Drawing2D.LinearGradientBrush(pointStartGradient, pointEndGradient, Me.BackColor, Color.White)
                pointStart.X = 0
                pointStart.Y = 0
            Case PointerPositions.TopRight
                pointStartGradient = New Point(0, 0)
                pointEndGradient = New Point(0, 40)
                linearGradientBrush = New Drawing2D.LinearGradientBrush(pointStartGradient, pointEndGradient, Color.White, Me.BackColor)
                ' Right-hand pointers use the strip at the right edge. ShowBaloonToolTip leaves it
                ' free by placing ElementHost1 at 0.
                pointStart.X = Me.Width - mPointerSize
                pointStart.Y = 0
            Case PointerPositions.BottomRight
                pointStartGradient = New Point(0, 0)
                pointEndGradient = New Point(0, 40)
                linearGradientBrush = New Drawing2D.LinearGradientBrush(pointStartGradient, pointEndGradient, Me.BackColor, Color.White)
                pointStart.X = Me.Width - mPointerSize
                pointStart.Y = 0
        End Select

        'draw background of the pointer
        graphics.FillRectangle(linearGradientBrush, New Rectangle(pointStart, sizePointer))
        linearGradientBrush.Dispose()

        ' create region of baloon and inner box -> visible region
        path.AddLine(ElementHost1.Left + 10, ElementHost1.Top, ElementHost1.Left + ElementHost1.Width - 10, ElementHost1.Top)
        path.AddArc(ElementHost1.Left + ElementHost1.Width - 10, ElementHost1.Top, 10, 10, 270, 90)
        path.AddLine(ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + 10, ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + ElementHost1.Height - 10)
        path.AddArc(ElementHost1.Left + ElementHost1.Width - 10, ElementHost1.Top + ElementHost1.Height - 10, 10, 10, 0, 90)
        path.AddLine(ElementHost1.Left + ElementHost1.Width - 10, ElementHost1.Top + ElementHost1.Height, ElementHost1.Left + 10, ElementHost1.Top + ElementHost1.Height)
        path.AddArc(ElementHost1.Left, ElementHost1.Top + ElementHost1.Height - 10, 10, 10, 90, 90)
        path.AddLine(ElementHost1.Left, ElementHost1.Top + ElementHost1.Height - 10, ElementHost1.Left, ElementHost1.Top + 10)
        path.AddArc(ElementHost1.Left, ElementHost1.Top, 10, 10, 180, 90)

        ' settings of the pointer
        Select Case mPointer
            Case PointerPositions.BottomLeft
                ' Each pointer runs from the host's side, 10 pixels from the corner, to the
                ' control's outer corner and back to 30 pixels from it, so its base is 20 pixels
                ' long.
                pointerPath.AddLine(ElementHost1.Left, ElementHost1.Top + ElementHost1.Height - 10, 0, Me.Height)
                pointerPath.AddLine(0, Me.Height, ElementHost1.Left, ElementHost1.Top + ElementHost1.Height - 30)
            Case PointerPositions.BottomRight
                pointerPath.AddLine(ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + ElementHost1.Height - 10, Me.Width, Me.Height)
                pointerPath.AddLine(Me.Width, Me.Height, ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + ElementHost1.Height - 30)
            Case PointerPositions.TopLeft
                pointerPath.AddLine(ElementHost1.Left, ElementHost1.Top + 10, 0, 0)
                pointerPath.AddLine(0, 0, ElementHost1.Left, ElementHost1.Top + 30)
            Case PointerPositions.TopRight
                pointerPath.AddLine(ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + 10, Me.Width, 0)
                pointerPath.AddLine(Me.Width, 0, ElementHost1.Left + ElementHost1.Width, ElementHost1.Top + 30)
        End Select

        'add the settings of the pointer to the region
        path.AddPath(pointerPath, False)

        'add the resulting region to the baloon
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(path)
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        pointerPath.Dispose()
        path.Dispose()
    End Sub

    ''' <summary>
    ''' raises the annotation closed event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NotifyBalloon1_AnnotationClosed(sender As Object, e As EventArgs)
        ' Cleared before raising, so handlers reading IsAnnotationModified already see False.
        NotifyBalloon1.IsAnnotationModified = False
        RaiseEvent AnnotationClosed(Me, e)
    End Sub

    ''' <summary>
    ''' raises the annotation saved event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NotifyBalloon1_AnnotationSaved(sender As Object, e As EventArgs)
        NotifyBalloon1.IsAnnotationModified = False
        RaiseEvent AnnotationSaved(Me, e)
    End Sub

    ''' <summary>
    ''' raises the move to previous event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MoveToPrevious(sender As Object, e As EventArgs)
        ' The incoming sender is passed on unchanged, unlike the saved and closed events, which
        ' send Me.
        RaiseEvent UserMovePrevious(sender, e)
    End Sub

    ''' <summary>
    ''' raises the move to next event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MoveToNext(sender As Object, e As EventArgs)
        RaiseEvent UserMoveNext(sender, e)
    End Sub

    ''' <summary>
    ''' change the size of the baloon
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NotifyBalloonSizeChanged(sender As Object, e As EventArgs)
        'set size of the visible region
        Dim region As New Rectangle(0, 0, NotifyBalloon1.GetInnerWidth(), Me.Height)

        'resize inner box
        ElementHost1.Width = NotifyBalloon1.GetInnerWidth()

        'redraw the baloon tooltip with the new size
        Me.Invalidate(New Region(New Rectangle(0, 0, Me.Width + 100, Me.Height)))
        ' Update forces the pending paint now, before Resized is raised.
        Me.Update()

        RaiseEvent Resized(Me, New EventArgs)

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' add focus to the inner box
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetFocus() As Boolean
        ' And, not AndAlso, so both focus calls always run. The result is True only if both
        ' succeed.
        Return Me.Focus() And NotifyBalloon1.SetFocus()
    End Function

    ''' <summary>
    ''' update size of the baloon control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateSize()
        ' set the basic size to min size
        Me.Width = mMinSize.Width
        Me.Height = mMinSize.Height

        ' set basic min and max boundaires
        Me.MaximumSize = mMaxSize
        Me.MinimumSize = mMinSize

        ' set the boundaries for the inner box
        ElementHost1.MaximumSize = New Size(mMaxSize.Width - mPointerSize, mMaxSize.Height)
        ElementHost1.MinimumSize = New Size(mMinSize.Width - mPointerSize, mMinSize.Height)

        ' setting the size of the inner box on its minimum
        ElementHost1.Size = New Size(Math.Max(NotifyBalloon1.GetInnerWidth(), ElementHost1.MinimumSize.Width), _
        Math.Max(NotifyBalloon1.GetInnerHeight(), ElementHost1.MinimumSize.Height()))

        ' set the min and max size in the inner box
        Dim min As New System.Windows.Size(mMinSize.Width - mPointerSize, mMinSize.Height)
        Dim max As New System.Windows.Size(mMaxSize.Width - mPointerSize, mMaxSize.Height)
        NotifyBalloon1.SetPreferredMinSize(min)
        NotifyBalloon1.SetPreferredMaxSize(max)
    End Sub

    ''' <summary>
    ''' shows the baloon tooltip at the specified location
    ''' </summary>
    ''' <param name="strText">text of the tooltip</param>
    ''' <param name="xPos">x coordinate</param>
    ''' <param name="yPos">y coordinate</param>
    ''' <remarks></remarks>
    Public Sub ShowBaloonToolTip(strText As String, xPos As Integer, yPos As Integer)
        ' set the private variables
        mText = strText
        mXPos = xPos
        mYPos = yPos

        ' set pointer position
        mPointer = Me.BaloonPointer

        ElementHost1.Visible = True
        ' Kept hidden while resized and moved. It is shown only once layout, text and colours are
        ' set.
        Me.Visible = False

        'update the size and the minmal and maximal boundaires of the baloon and the inner box
        UpdateSize()

        'set position of the baloon
        Select Case mPointer
            Case PointerPositions.TopLeft
                Me.Left = mXPos
                Me.Top = mYPos
                ElementHost1.Top = 0
                ' Left pointers leave the strip from x 0 to mPointerSize for the pointer.
                ElementHost1.Left = mPointerSize
            Case PointerPositions.TopRight
                ' Right pointers shift left by the width so the right edge, and the tip, sits on
                ' xPos. With xPos 500 and width 200, Left is 300.
                Me.Left = mXPos - Me.Width
                Me.Top = mYPos
                ElementHost1.Left = 0
                ElementHost1.Top = 0
            Case PointerPositions.BottomLeft
                Me.Left = mXPos
                ' Bottom pointers shift up so the bottom edge sits on yPos.
                Me.Top = mYPos - Me.Height
                ElementHost1.Top = 0
                ElementHost1.Left = mPointerSize
            Case PointerPositions.BottomRight
                Me.Left = mXPos - Me.Width
                Me.Top = mYPos - Me.Height
                ElementHost1.Top = 0
                ElementHost1.Left = 0
        End Select

        'set text of the inner box
        NotifyBalloon1.AnnotationText = strText

        'set size of inner box
        NotifyBalloon1.Width = ElementHost1.Width
        NotifyBalloon1.Height = ElementHost1.Height
        NotifyBalloon1.MinWidth = ElementHost1.Width
        NotifyBalloon1.MaxWidth = Me.MaximumSize.Width - mPointerSize

        'set color in the inner box
        Dim mF As New System.Windows.Media.Color
        mF.A = Me.ForeColor.A
        mF.R = Me.ForeColor.R
        mF.G = Me.ForeColor.G
        mF.B = Me.ForeColor.B
        NotifyBalloon1.Foreground = New System.Windows.Media.SolidColorBrush(mF)

        Dim mB As New System.Windows.Media.Color
        mB.A = Me.BackColor.A
        mB.R = Me.BackColor.R
        mB.G = Me.BackColor.G
        mB.B = Me.BackColor.B
        NotifyBalloon1.SetColor(mB)

        'add focus to inner box
        NotifyBalloon1.Focus()

        'show inner box
        NotifyBalloon1.Visibility = System.Windows.Visibility.Visible

        Me.Visible = True
    End Sub

    ''' <summary>
    ''' gets or sets the text of the baloon tooltip
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonText() As String
        Get
            Return NotifyBalloon1.AnnotationText
        End Get
        Set(value As String)
            ' Sets the inner box text directly. No resize or repositioning follows.
            NotifyBalloon1.AnnotationText = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the author name of the baloon tooltip
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonAuthor() As String
        Get
            Return NotifyBalloon1.AnnotationAuthor
        End Get
        Set(value As String)
            NotifyBalloon1.AnnotationAuthor = value
        End Set
    End Property

    ''' <summary>
    ''' shows the time stamp when the baloon tooltip created
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonTimeStamp() As String
        Get
            Return NotifyBalloon1.AnnotationTimeStamp
        End Get
        Set(value As String)
            NotifyBalloon1.AnnotationTimeStamp = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the annotation pointer size
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonPointerSize() As Integer
        Get
            Return mPointerSize
        End Get
        Set(value As Integer)
            ' Stored only. It takes effect on the next UpdateSize or ShowBaloonToolTip.
            mPointerSize = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the maximum size of the baloon tooltip
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonMaxSize() As Size
        Get
            Return mMaxSize
        End Get
        Set(value As Size)
            mMaxSize = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the minimum size of the baloon tooltip
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonMinSize() As Size
        Get
            Return mMinSize
        End Get
        Set(value As Size)
            mMinSize = value
        End Set
    End Property

    ''' <summary>
    ''' gets the information if the text of the baloon tooltip is modified
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsAnnotationModified() As Boolean
        Get
            Return NotifyBalloon1.IsAnnotationModified
        End Get
    End Property

    ''' <summary>
    '''  gets or sets the position of the baloon tooltips pointer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BaloonPointer() As PointerPositions
        Get
            Return mPointer
        End Get
        Set(value As PointerPositions)
            ' Stored only. The control moves and reshapes on the next ShowBaloonToolTip and paint.
            mPointer = value
        End Set
    End Property

    ''' <summary>
    ''' gets the x-coordinate
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BaloonXPos() As Integer
        Get
            ' The point last passed to ShowBaloonToolTip, where the pointer tip sits. This is not
            ' the control's Left, which differs for right pointers.
            Return mXPos
        End Get
    End Property

    ''' <summary>
    ''' gets the y-coordinate
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BaloonYPos() As Integer
        Get
            Return mYPos
        End Get
    End Property

#End Region

End Class
End Namespace
